Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Métodos Generar Desglosdos"

#Region "Función crearDesgloses()"

    ''' <summary>
    ''' Pasa datos del DataSet al DataTable que servirá de base para generar los desglosses
    ''' </summary>
    ''' <param name="dsDatosMedicion">DataSet con los datos de las mediciones</param>
    ''' <param name="dtDatosOferta">DataTable si la medición se va cargar o recargar a una partida ya existente de la oferta</param>
    ''' <returns>True si la función se ejecuta correctamente, de lo contrario False</returns>
    Private Function crearDesgloses(ByVal dsDatosMedicion As DataSet, Optional ByVal dtDatosOferta As DataTable = Nothing) As Boolean
        Dim idCatFabModificado As Integer = 0
        Dim valorE As Integer = 0
        Dim valorM As Integer = 0
        Dim valorP As Integer = 0
        ' marcaFila is read once here and written unchanged into every new breakdown row. Most
        ' string locals below start from entries of the application text tables. The loop resets
        ' many of them at the top of each source row. The rest keep whatever an earlier row left
        ' whenever the current row's source column is null: idEstructura, codExcel, nFichero,
        ' codigoModo, codRem, codCap, udBaremo, altoParam, largoParam, fondoParam, and the pending
        ' flags and values.
        Dim marcaFila As String = AppStrings.SqlTexts.GetText(741581131)
        Dim altoEsp As String = AppGlobals.QueryTexts.GetText(741581146)
        ' altoPendiente, largoPendiente and fondoPendiente, with the pendienteAlto, pendienteLargo
        ' and pendienteFondo flags, carry a dimension value forward from a type-1 row whose
        ' codigoModo is not zero. A later row writes that value into its special text and clears
        ' the flag. The per-row reset at the top of the loop never touches these variables.
        Dim altoPendiente As String = AppStrings.SqlTexts.GetText(741581164)
        Dim altoParam As String = AppGlobals.LabelTexts.GetText(741581137)
        Dim idEstructura As String = AppGlobals.TitleTexts.GetText(741581151)
        ' etiqParte holds the backslash-separated parts of the linked file path. Only its last two
        ' parts are used: the next-to-last as the catalogue folder and the last as the file name.
        Dim etiqParte() As String = Nothing
        Dim nivel As Integer = 0
        Dim resum As String = String.Empty
        Dim nFichero As String = String.Empty
        Dim nomCatalogo As String = AppGlobals.MessageTexts.GetText(741581149)
        Dim hayResumen As Boolean = False
        Dim bEstrucFilain As Boolean = False
        Dim codEstructura As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim descripAux As String = AppGlobals.CaptionTexts.GetText(741581123)
        Dim codExcel As String = String.Empty
        Dim descripcion As String = String.Empty
        Dim ficheroLinkado As String = String.Empty
        Dim tipoPrecio As String = AppGlobals.PromptTexts.GetText(741581133)
        Dim esEspecial As Boolean = False
        Dim esEspecialAlto As Boolean = False
        Dim esEspecialLargo As Boolean = False
        Dim esEspecialFondo As Boolean = False
        Dim nombreAlto As String = AppGlobals.CaptionTexts.GetText(741581123)
        Dim nombreLargo As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim nombreFondo As String = AppGlobals.TitleTexts.GetText(741581151)
        Dim fondoPendiente As String = AppGlobals.MessageTexts.GetText(741581141)
        Dim fondoParam As String = AppGlobals.ErrorTexts.GetText(741581156)
        Dim codFuncionAux As String = AppGlobals.TitleTexts.GetText(741581151)
        Dim codFuncion As String = AppGlobals.PromptTexts.GetText(741581147)
        Dim esDecodata As Boolean = False
        Dim idRegistro As Integer = 0
        ' codigoModo is taken from the source row only when its column is not null, so it can
        ' carry over from an earlier row. Its value picks which special-text block runs. It also
        ' decides whether a type-1 row's errors go straight into g_texto_error (value 0) or are
        ' buffered in g_texto_error_aux.
        Dim codigoModo As Integer = 0
        ' ignoraIncremento starts True. For each row that reaches DL_General.getDatosDLS it is
        ' replaced by that result. It is then passed to DL_General.aplicaParametros and stored in
        ' the breakdown row.
        Dim ignoraIncremento As Boolean = True
        ' pmk, pm2k, pmSaneamiento, puntos and the importe values are reset to zero for every
        ' source row. pmkTotal, pm2kTotal and pmSaneamientoTotal are reset only inside the type-0
        ' branch. A type-1 row therefore writes into its row whatever totals earlier rows left
        ' behind.
        Dim pmk As Double = 0
        Dim importeEspecial As Double = 0
        Dim pm2k As Double = 0
        Dim importeTotal As Double = 0
        Dim pmkTotal As Double = 0
        Dim pm2kTotal As Double = 0
        Dim importeExtra As Double = 0
        ' insertarFila is set to True for every row that gets past the tieneTarifas check. So each
        ' such row whose catalogue file is found adds exactly one breakdown row. The one exception
        ' is a type-0 row without positions, which leaves through Continue For.
        Dim insertarFila As Boolean = False
        Dim largoEsp As String = AppGlobals.LabelTexts.GetText(741581137)
        Dim largoPendiente As String = AppGlobals.QueryTexts.GetText(741581146)
        Dim largoParam As String = AppStrings.MiscTexts.GetText(741581142)
        Dim medicion As String = AppGlobals.PromptTexts.GetText(741581133)
        Dim nombreCatalogo As String = AppGlobals.PromptTexts.GetText(741581147)
        ' datos holds the DL_General.getDatosDLS result for the current row. After either branch
        ' it supplies the reference, description, catalogue name, order, positions text, error
        ' state and measurement formula for the new row. Every path that reaches the insert
        ' therefore assigns it first.
        Dim datos As DatosDLS = Nothing
        Dim descripcionAux As String = String.Empty
        Dim bPrioridad As Boolean = False
        Dim ordenDls As String = AppStrings.MiscTexts.GetText(741581142)
        Dim marcaAux As String = AppGlobals.TitleTexts.GetText(741581166)
        Dim altoEspOrig As String = AppStrings.MiscTexts.GetText(741581142)
        Dim fondoEspOrig As String = AppGlobals.ErrorTexts.GetText(741581156)
        Dim largoEspOrig As String = AppGlobals.CaptionTexts.GetText(741581166)
        Dim udBaremo As String = String.Empty
        Dim parametros As String = AppGlobals.MessageTexts.GetText(741581149)
        ' ficheroImagen receives the byte array from DL_General.getImagenElementoGrupo for the
        ' catalogue, codRec and tipoFila. When that result is Nothing, the row stores DBNull
        ' instead.
        Dim ficheroImagen As Byte() = Nothing
        Dim plus As String = AppGlobals.MessageTexts.GetText(741581149)
        Dim valorGrupo As String = AppGlobals.ErrorTexts.GetText(741581156)
        Dim textoPosiciones As String = AppStrings.ConfigTexts.GetText(741581135)
        Dim pmSaneamiento As Double = 0
        Dim puntosMax As Double = 0
        Dim puntosMin As Double = 0
        Dim pmSaneamientoTotal As Double = 0
        Dim puntos As Double = 0
        Dim codPartida As String = String.Empty
        Dim codRec As String = String.Empty
        Dim textoPartida As String = String.Empty
        Dim textoEspecial As String = String.Empty
        Dim textoPartidaAux As String = String.Empty
        Dim textoNotas As String = String.Empty
        Dim fondoEsp As String = AppGlobals.MessageTexts.GetText(741581141)
        Dim codRem As String = AppGlobals.QueryTexts.GetText(741581146)
        Dim codCap As String = AppGlobals.MessageTexts.GetText(741581141)
        ' For type-1 rows, listaCodigos comes from the source row and is what getDatosDLS
        ' receives. For type-0 rows, both listaCodigos and listaValores are rebuilt from the
        ' position arrays, and getDatosDLS receives listaValores instead.
        Dim listaCodigos As String = String.Empty
        Dim listaValores As String = String.Empty
        Dim esComp As Boolean = True
        Dim pendienteAlto As Boolean = False
        Dim pendienteFondo As Boolean = False
        Dim pendienteLargo As Boolean = False
        ' hayElementosLibres is reset per row. It becomes True only when a type-0 row still has
        ' entries in elementosLibres after the DL_General.getFuncion check, and it is stored in
        ' the new row.
        Dim hayElementosLibres As Boolean = False
        ' tipoFila is 0 when a column of the source row equals 1, and 1 for any other value. A
        ' type-0 row gathers every source row sharing its codExcel into one breakdown row. A
        ' type-1 row is looked up on its own, from its own code list.
        Dim tipoFila As Integer = 0
        Dim unidad As String = AppGlobals.PromptTexts.GetText(741581133)
        ' dtDesglose is the in-memory working table that collects every breakdown row. Later
        ' type-0 rows and the final copy both query it with Select filters, so what a row finds
        ' depends on which rows came before it in the source table. Its column names and types
        ' come from text entries, with types resolved through Type.GetType. This setup runs before
        ' the Try, so a failure here propagates to the caller instead of making the method return
        ' False.
        Dim dtDesglose As New DataTable(AppStrings.ConfigTexts.GetText(741581178))

        ' Each DataColumn pairs a name entry with a type-name entry. Every row lookup further down
        ' must resolve to one of these names, because the DataRow indexer throws for a column name
        ' the table does not hold.
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581154), Type.GetType(AppGlobals.ErrorTexts.GetText(741581169))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581154), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581162), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581161), Type.GetType(AppGlobals.LabelTexts.GetText(741581173))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581153), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581181), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581183), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581159), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581153), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581179), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581171), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581181), Type.GetType(AppGlobals.QueryTexts.GetText(741581176))))
        ' After some columns are added, a column is fetched by name and marked nullable.
        ' DataColumnCollection returns Nothing for a name it does not hold, so each lookup must
        ' name a column already added, or setting AllowDBNull throws.
        dtDesglose.Columns(AppGlobals.MessageTexts.GetText(741581152)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.QueryTexts.GetText(741581177), Type.GetType(AppGlobals.CaptionTexts.GetText(741581171))))
        dtDesglose.Columns(AppStrings.ConfigTexts.GetText(741581067)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581070), Type.GetType(AppGlobals.QueryTexts.GetText(741581176))))
        dtDesglose.Columns(AppGlobals.MessageTexts.GetText(741581182)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.QueryTexts.GetText(741581170), Type.GetType(AppGlobals.CaptionTexts.GetText(741581171))))
        dtDesglose.Columns(AppStrings.ConfigTexts.GetText(741581070)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581068), Type.GetType(AppGlobals.QueryTexts.GetText(741581176))))
        dtDesglose.Columns(AppGlobals.MessageTexts.GetText(741581179)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.QueryTexts.GetText(741581181), Type.GetType(AppGlobals.CaptionTexts.GetText(741581171))))
        dtDesglose.Columns(AppStrings.ConfigTexts.GetText(741581063)).AllowDBNull = True
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581064), Type.GetType(AppGlobals.QueryTexts.GetText(741581152))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581174), Type.GetType(AppStrings.ConfigTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581172), Type.GetType(AppGlobals.LabelTexts.GetText(741581173))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581066), Type.GetType(AppGlobals.PromptTexts.GetText(741581180))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581063), Type.GetType(AppGlobals.ErrorTexts.GetText(741581169))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581061), Type.GetType(AppGlobals.QueryTexts.GetText(741581152))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581155), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581136), Type.GetType(AppGlobals.LabelTexts.GetText(741581173))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581062), Type.GetType(AppGlobals.PromptTexts.GetText(741581069))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581056), Type.GetType(AppGlobals.ErrorTexts.GetText(741581078))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581085), Type.GetType(AppGlobals.QueryTexts.GetText(741581069))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581069), Type.GetType(AppStrings.ConfigTexts.GetText(741581080))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581063), Type.GetType(AppGlobals.LabelTexts.GetText(741581061))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581059), Type.GetType(AppGlobals.PromptTexts.GetText(741581180))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581082), Type.GetType(AppGlobals.ErrorTexts.GetText(741581169))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581081), Type.GetType(AppGlobals.QueryTexts.GetText(741581152))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581058), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581086), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581081), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581059), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581072), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581064), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581082), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581087), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581101), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581102), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581083), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581076), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581076), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581096), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581099), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581073), Type.GetType(AppStrings.ConfigTexts.GetText(741581090))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581074), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581058), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581097), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581094), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581102), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581103), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581099), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581091), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581092), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581099), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581096), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581095), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581119), Type.GetType(AppGlobals.ErrorTexts.GetText(741581068))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581114), Type.GetType(AppGlobals.QueryTexts.GetText(741581154))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581181), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581091), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581090), Type.GetType(AppGlobals.PromptTexts.GetText(741581069))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.SqlTexts.GetText(741581110), Type.GetType(AppGlobals.ErrorTexts.GetText(741581078))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.CaptionTexts.GetText(741581113), Type.GetType(AppGlobals.QueryTexts.GetText(741581069))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.MessageTexts.GetText(741581093), Type.GetType(AppStrings.ConfigTexts.GetText(741581177))))
        dtDesglose.Columns.Add(New DataColumn(AppGlobals.TitleTexts.GetText(741581119), Type.GetType(AppGlobals.LabelTexts.GetText(741581170))))
        dtDesglose.Columns.Add(New DataColumn(AppStrings.MiscTexts.GetText(741581118), Type.GetType(AppGlobals.PromptTexts.GetText(741581155))))

        ' The Try covers the whole row loop, the copy-and-group step and the final message. Any
        ' exception inside it is logged, the catalogue connection is closed and disposed, and
        ' False is returned. Writes already made to the caller's source rows and catalogue calls
        ' already run stay in place.
        Try
            ' aNuevoFicCat holds the catalogue names already passed to
            ' DL_General.actualizarDatosFabricante in this run. That call therefore runs at most
            ' once per catalogue name.
            Dim aNuevoFicCat As New ArrayList
            ' aNuevoCat collects the lower-cased file keys for which no catalogue file was
            ' matched, each key once. They are listed in the final message.
            Dim aNuevoCat As New ArrayList
            ' hashNumFicCat maps the trimmed, upper-cased file key to a scalar read from the
            ' catalogue database the first time that file is processed. Later rows of the same
            ' file reuse the cached value and skip those queries.
            Dim hashNumFicCat As New Hashtable
            ' aNuevoFicCatError lists the file keys for which tieneTarifas returned False. Rows of
            ' those files are skipped entirely, and the keys appear in the final message.
            Dim aNuevoFicCatError As New ArrayList
            Dim itemCont As Integer = 0
            ' DataColumnCollection returns Nothing for a missing column, so these two tests detect
            ' optional columns. hayResumen lets a row's summary text be appended to textoPartida,
            ' and bEstrucFilain lets codEstructura be read. Both guard reads that would otherwise
            ' throw when the column is absent.
            If dsDatosMedicion.Tables(0).Columns(AppGlobals.QueryTexts.GetText(741581100)) IsNot Nothing Then
                hayResumen = True
            End If
            If dsDatosMedicion.Tables(0).Columns(AppStrings.ConfigTexts.GetText(741581106)) IsNot Nothing Then
                bEstrucFilain = True
            End If
            ' The progress bar runs from 0 to 100. The row loop fills it up to 90, and two steps
            ' of 5 after the loop bring it to 100.
            ProgressIndicator.Value = 0
            ProgressIndicator.Minimum = 0
            ProgressIndicator.Maximum = 100

            ' Each row of the first source table takes one of four outcomes. It is skipped when
            ' its file is known to fail or fails tieneTarifas. It records its file in aNuevoCat
            ' when no catalogue file matches. It leaves through Continue For when it is a type-0
            ' row without positions. Otherwise it adds one row to dtDesglose.
            For Each dtrFich As DataRow In dsDatosMedicion.Tables(0).Rows
                itemCont += 1
                ' The row count is scaled to the range 0 to 90. With 4 rows, the third gives
                ' CInt(270 / 4) = CInt(67.5), which rounds to the even value 68, and the last row
                ' gives exactly 90. An empty table never enters the loop, so the division never
                ' meets a zero count.
                ProgressIndicator.Value = CInt((itemCont * 90) / dsDatosMedicion.Tables(0).Rows.Count)
                ' The per-row values are reset to their text-entry or zero defaults, so catalogue
                ' data from one row does not leak into the next. Variables missing from this list
                ' keep the values earlier rows gave them.
                nomCatalogo = AppGlobals.QueryTexts.GetText(741581135) : codPartida = AppGlobals.MessageTexts.GetText(741581149)
                codRec = AppGlobals.LabelTexts.GetText(741581126) : textoPartida = AppStrings.MiscTexts.GetText(741581125)
                textoPartidaAux = AppGlobals.ErrorTexts.GetText(741581146) : resum = AppGlobals.CaptionTexts.GetText(741581123)
                descripcion = AppStrings.ConfigTexts.GetText(741581135) : descripcionAux = AppGlobals.TitleTexts.GetText(741581151)
                altoEsp = AppGlobals.PromptTexts.GetText(741581133) : fondoEsp = AppStrings.SqlTexts.GetText(741581164)
                largoEsp = AppGlobals.QueryTexts.GetText(741581146) : altoEspOrig = AppGlobals.MessageTexts.GetText(741581141)
                fondoEspOrig = AppGlobals.LabelTexts.GetText(741581137) : largoEspOrig = AppStrings.MiscTexts.GetText(741581142)
                pmSaneamiento = 0 : pm2k = 0 : puntos = 0 : plus = AppStrings.MiscTexts.GetText(741581125) : puntosMin = 0 : puntosMax = 0
                medicion = AppGlobals.QueryTexts.GetText(741581146) : pmk = 0 : importeEspecial = 0 : importeExtra = 0 : importeTotal = 0
                tipoPrecio = AppStrings.MiscTexts.GetText(741581142)
                esEspecialLargo = False : esEspecialAlto = False : esEspecialFondo = False : esEspecial = False
                parametros = AppStrings.MiscTexts.GetText(741581125)
                ordenDls = AppStrings.ConfigTexts.GetText(741581167) : valorGrupo = AppGlobals.TitleTexts.GetText(741581166)
                descripAux = AppGlobals.PromptTexts.GetText(741581147) : textoPosiciones = AppStrings.SqlTexts.GetText(741581131)
                marcaAux = AppGlobals.QueryTexts.GetText(741581146) : nombreCatalogo = AppGlobals.MessageTexts.GetText(741581149)
                esComp = True
                codFuncionAux = AppGlobals.MessageTexts.GetText(741581149) : codFuncion = AppGlobals.LabelTexts.GetText(741581126)
                esDecodata = False : hayElementosLibres = False : bPrioridad = False
                codEstructura = AppGlobals.QueryTexts.GetText(741581135)

                ' The file key is derived from the linked path. A trailing character matching a
                ' text entry is removed, the path is split on backslashes, and the last two parts
                ' are joined with a separator entry. For a path a\cat\file the key is cat, the
                ' separator, then file. The path needs at least two parts; otherwise index Length
                ' - 2 is out of range and the run ends in the outer Catch. When the column is
                ' null, nFichero keeps the previous row's key.
                If dtrFich(AppGlobals.TitleTexts.GetText(741581262)) IsNot DBNull.Value Then
                    ficheroLinkado = dtrFich(AppGlobals.ErrorTexts.GetText(741581249)).ToString

                    If ficheroLinkado.LastIndexOf(AppGlobals.MessageTexts.GetText(741581104)) = ficheroLinkado.Length - 1 Then
                        ficheroLinkado = ficheroLinkado.Substring(0, ficheroLinkado.Length - 1)
                    End If
                    ' String.Split keeps empty parts, so a path ending in two backslashes (after
                    ' the one trailing character is stripped) gives an empty last part. That empty
                    ' part becomes the file name in the key.
                    etiqParte = ficheroLinkado.Split("\"c)
                    Dim catalogo As String = etiqParte(etiqParte.Length - 2)
                    Dim fichero As String = etiqParte(etiqParte.Length - 1)
                    nFichero = catalogo & AppGlobals.PromptTexts.GetText(741581105) & fichero
                End If

                ' Only failures are cached. A file already in aNuevoFicCatError is skipped without
                ' calling tieneTarifas again. A file that passed is checked again on each of its
                ' rows.
                If Not aNuevoFicCatError.Contains(nFichero) Then
                    If Not tieneTarifas(nFichero) Then
                        aNuevoFicCatError.Add(nFichero)
                    Else
                        ' idEstructura, codPartida and codRec are read only when their guarding
                        ' columns are not null. For type-0 rows, codPartida and codRec are read
                        ' again further down without that check.
                        If dtrFich(AppStrings.MiscTexts.GetText(741581153)) IsNot DBNull.Value Then
                            idEstructura = dtrFich(AppGlobals.QueryTexts.GetText(741581088)).ToString
                        End If

                        If dtrFich(AppGlobals.TitleTexts.GetText(741581104)) IsNot DBNull.Value Then
                            codPartida = dtrFich(AppGlobals.ErrorTexts.GetText(741581182)).ToString
                            codRec = dtrFich(AppGlobals.MessageTexts.GetText(741581138)).ToString
                        End If

                        ' textoPartida and textoPartidaAux each get a text replacement. Then one
                        ' leading and one trailing marker character is removed and the rest
                        ' trimmed. The aux text is stripped at an end only when the main text had
                        ' the marker at that same end, so the two texts can end up stripped
                        ' differently.
                        If dtrFich(AppGlobals.PromptTexts.GetText(741581104)) IsNot DBNull.Value Then
                            textoPartida = Replace(dtrFich(AppGlobals.ErrorTexts.GetText(741581102)).ToString, AppStrings.SqlTexts.GetText(741581145), AppGlobals.ErrorTexts.GetText(741581276))
                            textoPartidaAux = Replace(dtrFich(AppGlobals.CaptionTexts.GetText(741581183)).ToString, AppGlobals.QueryTexts.GetText(741581112), AppGlobals.CaptionTexts.GetText(741581250))
                            If textoPartida.StartsWith(AppStrings.ConfigTexts.GetText(741581253)) Then
                                ' Substring(1, Length - 1) drops exactly one character before
                                ' trimming. With marker M, "M abc " becomes "abc", while "MM abc"
                                ' keeps its second M.
                                textoPartida = textoPartida.Substring(1, textoPartida.Length - 1).Trim
                                If textoPartidaAux.StartsWith(AppStrings.ConfigTexts.GetText(741581253)) Then textoPartidaAux = textoPartidaAux.Substring(1, textoPartidaAux.Length - 1).Trim
                            End If
                            If textoPartida.EndsWith(AppGlobals.LabelTexts.GetText(741581263)) Then
                                textoPartida = textoPartida.Substring(0, textoPartida.Length - 1).Trim
                                If textoPartidaAux.EndsWith(AppGlobals.LabelTexts.GetText(741581263)) Then textoPartidaAux = textoPartidaAux.Substring(0, textoPartidaAux.Length - 1).Trim
                            End If
                        End If

                        ' A value of 1 in this column makes the row type 0; any other value makes
                        ' it type 1. The comparison is late-bound on the column's object value.
                        If dtrFich(AppGlobals.PromptTexts.GetText(741581260)) = 1 Then
                            tipoFila = 0
                        Else
                            tipoFila = 1
                        End If

                        If dtrFich(AppGlobals.QueryTexts.GetText(741581113)) IsNot DBNull.Value Then
                            codExcel = CStr(dtrFich(AppGlobals.TitleTexts.GetText(741581068)))
                        End If
                        ' codEstructura is read only when the optional column exists and holds a
                        ' value; otherwise it keeps the default set at the top of the row.
                        If bEstrucFilain AndAlso dtrFich(AppStrings.ConfigTexts.GetText(741581106)) IsNot DBNull.Value Then
                            codEstructura = CStr(dtrFich(AppStrings.MiscTexts.GetText(741581105)))
                        End If
                        If hayResumen AndAlso dtrFich(AppGlobals.LabelTexts.GetText(741581113)) IsNot DBNull.Value Then
                            ' resum is read only when the optional summary column exists and the
                            ' row's guarding column is not null. It is appended to textoPartida
                            ' after the catalogue lookup.
                            resum = CStr(dtrFich(AppStrings.SqlTexts.GetText(741581276)))
                        End If
                        ' descripcion and descripcionAux are reset again here. descripcion may
                        ' later be replaced by the catalogue description. descripcionAux is
                        ' written into the row exactly as reset.
                        descripcion = AppGlobals.QueryTexts.GetText(741581135)
                        descripcionAux = AppGlobals.MessageTexts.GetText(741581149)
                        ' parametros keeps its per-row default unless the column is not null and
                        ' its text differs from a text entry.
                        If dtrFich(AppGlobals.PromptTexts.GetText(741581258)) IsNot DBNull.Value AndAlso dtrFich(AppGlobals.CaptionTexts.GetText(741581279)).ToString <> AppGlobals.QueryTexts.GetText(741581146) Then
                            parametros = CStr(dtrFich(AppGlobals.PromptTexts.GetText(741581258)))
                        End If

                        ' largoTexto, altoTexto and fondoTexto are explicit dimension overrides
                        ' parsed from parametros. When one stays empty, the matching dimension is
                        ' taken from the source row instead.
                        Dim largoTexto As String = AppStrings.SqlTexts.GetText(741581131)
                        Dim altoTexto As String = AppGlobals.QueryTexts.GetText(741581135)
                        Dim fondoTexto As String = AppGlobals.MessageTexts.GetText(741581149)
                        ' Parsing needs parametros to be non-empty, to contain a marker entry and
                        ' to differ from another entry. After one replacement the string is split
                        ' on ';' and the first piece is ignored. Each later piece that holds the
                        ' key marker is split on '='; its upper-cased first part is matched
                        ' against three entries, and the second part becomes largoTexto, altoTexto
                        ' or fondoTexto. For head;K=0,25, piece 1 sets largoTexto to 0,25 if K
                        ' matches the length entry. Unmatched keys are ignored.
                        If parametros.Trim.Length > 0 And parametros.IndexOf(AppStrings.MiscTexts.GetText(741581260)) <> -1 And parametros <> AppGlobals.QueryTexts.GetText(741581146) Then
                            Dim parametrosAux As String = parametros.Replace(AppGlobals.CaptionTexts.GetText(741581275), AppGlobals.QueryTexts.GetText(741581108))
                            Dim listaParam() As String = parametrosAux.Split(";"c)
                            For i As Integer = 1 To listaParam.Length - 1
                                If listaParam(i).Trim.Length > 0 And listaParam(i).IndexOf(AppStrings.SqlTexts.GetText(741581270)) <> -1 Then
                                    Dim parametro() As String = listaParam(i).Split("="c)
                                    Select Case parametro(0).ToUpper
                                        Case AppStrings.SqlTexts.GetText(741581271)
                                            largoTexto = parametro(1)
                                        Case AppGlobals.MessageTexts.GetText(741581152)
                                            altoTexto = parametro(1)
                                        Case AppStrings.MiscTexts.GetText(741581070)
                                            fondoTexto = parametro(1)
                                    End Select
                                End If
                            Next
                        End If

                        ' For a type-0 row, dtDesglose is searched for rows already added with the
                        ' same codExcel. If none of them has its flag column set, three columns of
                        ' the source row are overwritten from three others. This writes into the
                        ' caller's DataSet, and the outcome depends on which rows with that
                        ' codExcel came earlier in the loop.
                        If tipoFila = 0 Then
                            Dim encontrado As Boolean = False
                            ' codExcel is concatenated straight into the Select expression, so
                            ' together with the text entry it must form a valid filter. An invalid
                            ' expression throws and ends the whole run.
                            Dim filasGrupo() As DataRow = dtDesglose.Select(AppGlobals.TitleTexts.GetText(741581248) & codExcel)
                            For Each filaGrupo As DataRow In filasGrupo
                                If CBool(filaGrupo(AppGlobals.PromptTexts.GetText(741581254))) Then
                                    encontrado = True
                                    Exit For
                                End If
                            Next
                            If Not encontrado Then
                                dtrFich(AppGlobals.ErrorTexts.GetText(741581268)) = dtrFich(AppGlobals.CaptionTexts.GetText(741581273))
                                dtrFich(AppGlobals.MessageTexts.GetText(741581252)) = dtrFich(AppGlobals.LabelTexts.GetText(741581254))
                                dtrFich(AppGlobals.PromptTexts.GetText(741581255)) = dtrFich(AppStrings.SqlTexts.GetText(741581268))
                            End If
                        End If

                        ' altoParam, largoParam and fondoParam each come from their override text
                        ' when one was parsed, otherwise from the source row. The decimal
                        ' separator is normalised by DL_General.cambioSeparadorDec, and the value
                        ' kept is that normalised text. The CDec conversion on the line before
                        ' throws on text that is not a number, ending the run. When the guarding
                        ' column is null, the value from an earlier row remains.
                        If dtrFich(AppGlobals.CaptionTexts.GetText(741581273)) IsNot DBNull.Value Then
                            If altoTexto.Trim.Length > 0 Then
                                altoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(altoTexto)), -1))
                                altoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(altoTexto))
                            Else
                                altoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.QueryTexts.GetText(741581104))))), -1))
                                altoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.QueryTexts.GetText(741581104)))))
                            End If
                        End If
                        If dtrFich(AppGlobals.LabelTexts.GetText(741581254)) IsNot DBNull.Value Then
                            If largoTexto.Trim.Length > 0 Then
                                largoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(largoTexto)), -1))
                                largoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(largoTexto))
                            Else
                                largoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.TitleTexts.GetText(741581277))))), -1))
                                largoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.TitleTexts.GetText(741581277)))))
                            End If
                        End If
                        If dtrFich(AppStrings.SqlTexts.GetText(741581268)) IsNot DBNull.Value Then
                            If fondoTexto.Trim.Length > 0 Then
                                fondoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(fondoTexto)), -1))
                                fondoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(fondoTexto))
                            Else
                                fondoParam = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.ErrorTexts.GetText(741581266))))), -1))
                                fondoParam = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.ErrorTexts.GetText(741581266)))))
                            End If
                        End If
                        ' altoEsp, largoEsp and fondoEsp, and their originals altoEspOrig,
                        ' largoEspOrig and fondoEspOrig, are normalised, rounded by
                        ' DL_General.redondeo with -1 and kept as strings. The special checks
                        ' below compare these rounded strings, not numbers. A null column keeps
                        ' the per-row default.
                        If dtrFich(AppStrings.ConfigTexts.GetText(741581272)) IsNot DBNull.Value Then
                            altoEsp = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppStrings.MiscTexts.GetText(741581255))))), -1))
                        End If
                        If dtrFich(AppStrings.MiscTexts.GetText(741581253)) IsNot DBNull.Value Then
                            largoEsp = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.QueryTexts.GetText(741581262))))), -1))
                        End If
                        If dtrFich(AppGlobals.QueryTexts.GetText(741581263)) IsNot DBNull.Value Then
                            fondoEsp = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.TitleTexts.GetText(741581275))))), -1))
                        End If
                        If dtrFich(AppGlobals.TitleTexts.GetText(741581272)) IsNot DBNull.Value Then
                            altoEspOrig = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.ErrorTexts.GetText(741581268))))), -1))
                        End If
                        If dtrFich(AppGlobals.ErrorTexts.GetText(741581264)) IsNot DBNull.Value Then
                            largoEspOrig = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.MessageTexts.GetText(741581252))))), -1))
                        End If
                        If dtrFich(AppGlobals.MessageTexts.GetText(741581249)) IsNot DBNull.Value Then
                            fondoEspOrig = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dtrFich(AppGlobals.PromptTexts.GetText(741581255))))), -1))
                        End If
                        ' codigoModo is replaced only by a non-null column value. Otherwise the
                        ' mode of an earlier row stays in force for this row's special text and
                        ' error routing.
                        If dtrFich(AppGlobals.PromptTexts.GetText(741581248)) IsNot DBNull.Value Then
                            codigoModo = CInt(dtrFich(AppGlobals.CaptionTexts.GetText(741581266)))
                        End If

                        ' A dimension whose rounded value differs from its original marks the row
                        ' special for that dimension. For a type-1 row with non-zero codigoModo,
                        ' the parsed value is also kept as pending. For example, largoEsp 1,2
                        ' against largoEspOrig 1 sets esEspecialLargo and copies largoParam into
                        ' largoPendiente. A later row whose mode matches writes that pending value
                        ' into its special text.
                        If largoEsp <> largoEspOrig Then
                            esEspecial = True
                            esEspecialLargo = True
                            If tipoFila = 1 And codigoModo <> 0 Then
                                pendienteLargo = True
                                largoPendiente = largoParam
                            End If
                        End If
                        If altoEsp <> altoEspOrig Then
                            esEspecial = True
                            esEspecialAlto = True
                            If tipoFila = 1 And codigoModo <> 0 Then
                                pendienteAlto = True
                                altoPendiente = altoParam
                            End If
                        End If
                        If fondoEsp <> fondoEspOrig Then
                            esEspecial = True
                            esEspecialFondo = True
                            If tipoFila = 1 And codigoModo <> 0 Then
                                pendienteFondo = True
                                fondoPendiente = fondoParam
                            End If
                        End If

                        ' For type-0 rows, codPartida and codRec are read again without a null
                        ' check; ToString on DBNull gives an empty string. nivel is fixed at 1 and
                        ' insertarFila at True for every row that reaches this point.
                        insertarFila = False
                        If tipoFila = 0 Then
                            codPartida = dtrFich(AppGlobals.ErrorTexts.GetText(741581182)).ToString
                            codRec = dtrFich(AppGlobals.MessageTexts.GetText(741581138)).ToString
                        End If
                        nivel = 1
                        insertarFila = True

                        ' listaCodigos comes from the source row or, when null, from a text entry.
                        ' Type-0 rows rebuild it later from the position array.
                        If dtrFich(AppGlobals.LabelTexts.GetText(741581105)) IsNot DBNull.Value Then
                            listaCodigos = CStr(dtrFich(AppStrings.SqlTexts.GetText(741581264)))
                        Else
                            listaCodigos = AppStrings.ConfigTexts.GetText(741581135)
                        End If
                        listaValores = AppGlobals.TitleTexts.GetText(741581151)
                        ' codRem, codCap, udBaremo and descripAux come from the row when their
                        ' columns hold values. Only descripAux is reset per row, so a null column
                        ' keeps the previous row's codRem, codCap or udBaremo.
                        If dtrFich(AppGlobals.ErrorTexts.GetText(741581295)) IsNot DBNull.Value Then
                            codRem = CStr(dtrFich(AppGlobals.MessageTexts.GetText(741581276)))
                        End If
                        If dtrFich(AppGlobals.PromptTexts.GetText(741581277)) IsNot DBNull.Value Then
                            codCap = CStr(dtrFich(AppGlobals.CaptionTexts.GetText(741581097)))
                        End If
                        If dtrFich(AppGlobals.LabelTexts.GetText(741581277)) IsNot DBNull.Value Then
                            udBaremo = CStr(dtrFich(AppStrings.SqlTexts.GetText(741581294)))
                        End If
                        If dtrFich(AppStrings.ConfigTexts.GetText(741581294)) IsNot DBNull.Value Then
                            descripAux = CStr(dtrFich(AppStrings.MiscTexts.GetText(741581278)))
                        End If
                        ' bPrioridad is read only when the source table has the optional column,
                        ' so tables without it never fail on the read; in that case it stays
                        ' False.
                        If dsDatosMedicion.Tables(0).Columns.Contains(AppGlobals.CaptionTexts.GetText(741581265)) Then
                            If dtrFich(AppGlobals.TitleTexts.GetText(741581268)) IsNot DBNull.Value Then
                                bPrioridad = CBool(dtrFich(AppGlobals.ErrorTexts.GetText(741581291)))
                            End If
                        Else
                            bPrioridad = False
                        End If

                        ' The catalogue folder is searched using the lower-cased file key plus a
                        ' pattern entry. Only matched names that split on '_' into exactly three
                        ' parts are used. For x_y_z, codCatFab is x, codFab is y,
                        ' idCatFabModificado comes from y, and nomCatalogo is built from x, y and
                        ' z. With several matches the last one wins. GetFiles throws when the
                        ' folder does not exist.
                        Dim directorio As New IO.DirectoryInfo(AppGlobals.AppData.gg_rutaCatalogosLanneRix)
                        Dim ficherosBusqueda As IO.FileInfo() = directorio.GetFiles(nFichero.Trim.ToLower & AppGlobals.PromptTexts.GetText(741581275))
                        Dim vRegFichero() As String = Nothing
                        Dim codCatFab As String = String.Empty
                        Dim codFab As String = String.Empty

                        For Each fic As IO.FileInfo In ficherosBusqueda
                            vRegFichero = fic.Name.Split("_"c)
                            If vRegFichero.Length = 3 Then
                                ' nomCatalogo joins the three name parts with two separator
                                ' entries. DL_General.getIdCatalogo turns the middle part into the
                                ' id stored in the breakdown row.
                                nomCatalogo = vRegFichero(0).Trim & AppGlobals.QueryTexts.GetText(741581261) & vRegFichero(1).Trim & AppStrings.ConfigTexts.GetText(741581292) & vRegFichero(2).Trim
                                idCatFabModificado = DataLayer.DL_General.getIdCatalogo(vRegFichero(1).Trim)
                                codCatFab = vRegFichero(0).Trim
                                codFab = vRegFichero(1).Trim
                            End If
                        Next

                        ' The row is processed only when nomCatalogo differs from a text entry;
                        ' otherwise its file key goes to aNuevoCat. gg_cnCatalogo is a shared
                        ' global connection, replaced for each row processed here. Every later
                        ' command in this row runs on it.
                        If nomCatalogo <> AppGlobals.MessageTexts.GetText(741581149) Then
                            AppGlobals.AppData.gg_cnCatalogo = DataLayer.DL_General.Conexion(nomCatalogo, False)
                            If aNuevoFicCat.IndexOf(nomCatalogo) = -1 Then
                                ' DL_General.actualizarDatosFabricante receives the catalogue name
                                ' and codCatFab. Recording the name right after the call keeps the
                                ' call from repeating for the same catalogue.
                                DataLayer.DL_General.actualizarDatosFabricante(nomCatalogo, codCatFab)
                                aNuevoFicCat.Add(nomCatalogo)
                            End If
                            ' The first row of each file decides esComp and caches a scalar. If
                            ' DL_UtilBBDD.comprobarTablasBBDD reports the table missing, or a
                            ' second scalar query returns 0, one query fills the cache and esComp
                            ' is False. Otherwise a different query fills it and esComp is True.
                            ' DBNull and Nothing results are replaced by text entries before
                            ' caching. Later rows of a cached file skip all of this and set esComp
                            ' to True.
                            If Not hashNumFicCat.ContainsKey(nFichero.Trim.ToUpper) Then
                                If Not DataLayer.DL_UtilBBDD.comprobarTablasBBDD(AppGlobals.AppData.gg_cnCatalogo, AppGlobals.MessageTexts.GetText(741581271)) Then
                                    nombreCatalogo = AppGlobals.TitleTexts.GetText(741581151)
                                    AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                    AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.PromptTexts.GetText(741581266)
                                    Dim bocat_Res As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar

                                    If bocat_Res Is DBNull.Value Then
                                        bocat_Res = AppStrings.ConfigTexts.GetText(741581135)
                                    ElseIf bocat_Res Is Nothing Then
                                        bocat_Res = AppGlobals.CaptionTexts.GetText(741581123)
                                    End If
                                    hashNumFicCat.Add(nFichero.Trim.ToUpper, bocat_Res)
                                    esComp = False
                                Else
                                    AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                    AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.PromptTexts.GetText(741581267)
                                    Dim iConfig As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar
                                    If iConfig = 0 Then
                                        nombreCatalogo = AppGlobals.TitleTexts.GetText(741581151)
                                        AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.PromptTexts.GetText(741581266)
                                        Dim bocat_Res As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar
                                        If bocat_Res Is DBNull.Value Then
                                            bocat_Res = AppStrings.ConfigTexts.GetText(741581135)
                                        ElseIf bocat_Res Is Nothing Then
                                            bocat_Res = AppGlobals.CaptionTexts.GetText(741581123)
                                        End If
                                        hashNumFicCat.Add(nFichero.Trim.ToUpper, bocat_Res)
                                        esComp = False
                                    Else
                                        nombreCatalogo = AppStrings.SqlTexts.GetText(741581131)
                                        AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.QueryTexts.GetText(741581255)
                                        Dim bocat_Res As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar
                                        If bocat_Res Is DBNull.Value Then
                                            bocat_Res = AppGlobals.PromptTexts.GetText(741581147)
                                        ElseIf bocat_Res Is Nothing Then
                                            bocat_Res = AppGlobals.TitleTexts.GetText(741581151)
                                        End If
                                        hashNumFicCat.Add(nFichero.Trim.ToUpper, bocat_Res)
                                        esComp = True
                                    End If
                                End If
                            Else
                                esComp = True
                            End If

                            ' A type-0 row builds one combined row for all source rows sharing its
                            ' codExcel. It reads a flag from the catalogue and assembles a
                            ' description from rows already in dtDesglose. It fills a position
                            ' array from the catalogue and sums earlier rows. Then it runs the
                            ' catalogue lookup and pricing.
                            If tipoFila = 0 Then
                                pmSaneamientoTotal = 0 : pmkTotal = 0 : pm2kTotal = 0
                                ' descripPartida, descripPartidaAux, partidaLibre, udBaremoPadre
                                ' and the position arrays are local to this branch, so each type-0
                                ' row starts them fresh.
                                Dim descripPartida As String = AppStrings.MiscTexts.GetText(741581125)
                                Dim descripPartidaAux As String = AppGlobals.ErrorTexts.GetText(741581146)
                                Dim partidaLibre As Boolean = False
                                Dim udBaremoPadre As String = AppGlobals.ErrorTexts.GetText(741581146)
                                Dim posCodigos() As String = Nothing
                                Dim posValores() As String = Nothing
                                Dim posicion As String = AppGlobals.MessageTexts.GetText(741581149)

                                ' partidaLibre is read only when DL_UtilBBDD.comprobarColumnasBBDD
                                ' finds the column. A null result, a missing column or any error
                                ' leaves it False, because the empty Catch swallows the exception.
                                ' Further down it decides whether the sums of elementosLibres and
                                ' group rows are added on top of the catalogue points.
                                Try
                                    If DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(AppGlobals.AppData.gg_cnCatalogo, AppGlobals.PromptTexts.GetText(741581295), AppStrings.MiscTexts.GetText(741581270)) Then
                                        If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()
                                        AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.PromptTexts.GetText(741581293)
                                        ' ExecuteScalar gives Nothing when the query returns no
                                        ' row and DBNull for a null value. Both leave partidaLibre
                                        ' False.
                                        Dim instal As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar
                                        If instal IsNot DBNull.Value AndAlso instal IsNot Nothing Then
                                            partidaLibre = CBool(instal)
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try

                                ' This collects description values from rows already in dtDesglose
                                ' that share codExcel and g_id_presupuesto. The empty Catch means
                                ' a filter or conversion error leaves both descriptions at their
                                ' defaults instead of ending the run.
                                Try
                                    Dim filtro As String = AppStrings.ConfigTexts.GetText(741581269) & codExcel & AppGlobals.TitleTexts.GetText(741581295) & CStr(g_id_presupuesto)
                                    Dim listaDesc As New ArrayList
                                    For Each fila As DataRow In dtDesglose.Select(filtro)
                                        Dim valor As Object = fila(AppGlobals.PromptTexts.GetText(741581291))
                                        ' A value qualifies when it is non-empty, contains one of
                                        ' three marker entries and is not yet listed. So listaDesc
                                        ' holds each distinct value once, in the order the rows
                                        ' were found.
                                        If valor IsNot DBNull.Value AndAlso valor IsNot Nothing AndAlso CStr(valor).Trim.Length > 0 AndAlso (CStr(valor).IndexOf(AppGlobals.PromptTexts.GetText(741581288)) <> -1 Or (CStr(valor).IndexOf(AppGlobals.TitleTexts.GetText(741581293)) <> -1 Or CStr(valor).IndexOf(AppStrings.ConfigTexts.GetText(741581285)) <> -1)) AndAlso listaDesc.IndexOf(valor) = -1 Then
                                            listaDesc.Add(valor)
                                        End If
                                    Next

                                    ' descripPartida is chosen from the collected values. A value
                                    ' holding the first marker together with either of two others
                                    ' is taken alone and ends the scan. Otherwise, values with
                                    ' certain markers are appended after separator entries, unless
                                    ' descripPartida already holds a blocking marker. The scan
                                    ' also stops once descripPartida holds a given pair of
                                    ' markers, so the result depends on the order the rows were
                                    ' added.
                                    For Each elemento As String In listaDesc
                                        If elemento.IndexOf(AppStrings.MiscTexts.GetText(741581088)) <> -1 And (elemento.IndexOf(AppGlobals.TitleTexts.GetText(741581293)) <> -1 Or elemento.IndexOf(AppGlobals.MessageTexts.GetText(741581264)) <> -1) Then
                                            descripPartida = elemento
                                            Exit For
                                        End If
                                        If elemento.IndexOf(AppGlobals.ErrorTexts.GetText(741581285)) <> -1 And descripPartida.IndexOf(AppGlobals.PromptTexts.GetText(741581288)) = -1 Then
                                            If descripPartida.Trim.Length = 0 Then
                                                descripPartida = elemento
                                            Else
                                                descripPartida = descripPartida & AppGlobals.CaptionTexts.GetText(741581281) & elemento
                                            End If
                                        End If
                                        If (elemento.IndexOf(AppStrings.MiscTexts.GetText(741581266)) <> -1 Or elemento.IndexOf(AppGlobals.TitleTexts.GetText(741581289)) <> -1) And (descripPartida.IndexOf(AppGlobals.ErrorTexts.GetText(741581281)) = -1 And descripPartida.IndexOf(AppStrings.SqlTexts.GetText(741581113)) = -1) Then
                                            If descripPartida.Trim.Length = 0 Then
                                                descripPartida = elemento
                                            Else
                                                descripPartida = descripPartida & AppStrings.SqlTexts.GetText(741581292) & elemento
                                            End If
                                        End If
                                        If descripPartida.IndexOf(AppGlobals.TitleTexts.GetText(741581287)) <> -1 And (descripPartida.IndexOf(AppGlobals.MessageTexts.GetText(741581267)) <> -1 Or descripPartida.IndexOf(AppGlobals.CaptionTexts.GetText(741581290)) <> -1) Then
                                            Exit For
                                        End If
                                    Next

                                    ' descripPartidaAux joins every collected value in order, with
                                    ' a separator only between values. For p, q and r it becomes
                                    ' p, sep, q, sep, r.
                                    Dim esPrimero As Boolean = True
                                    For Each elemento As String In listaDesc
                                        If esPrimero Then
                                            descripPartidaAux &= elemento
                                            esPrimero = False
                                        Else
                                            descripPartidaAux = descripPartidaAux & AppStrings.MiscTexts.GetText(741581248) & elemento
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try

                                ' filasCodigo holds the source rows with this codExcel, sorted by
                                ' a column. The array size is the larger of their count and the
                                ' catalogue maximum for idTarifa. With 3 rows and a maximum of 5
                                ' it is 5, and ReDim with 5 gives indexes 0 to 5. codPartida goes
                                ' directly into the command text. A query that returns no row
                                ' gives Nothing, which CInt turns into 0.
                                Dim filasCodigo() As DataRow = dsDatosMedicion.Tables(0).Select(AppGlobals.MessageTexts.GetText(741581166) & codExcel, AppGlobals.TitleTexts.GetText(741581104))
                                Dim numPosiciones As Integer = filasCodigo.Length
                                AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.MessageTexts.GetText(741581295) & codPartida & AppGlobals.LabelTexts.GetText(741581295)
                                Dim idTarifa As Integer = CInt(AppGlobals.AppData.CurrentCommand.ExecuteScalar)
                                AppGlobals.AppData.CurrentCommand.CommandText = AppStrings.MiscTexts.GetText(741581265) & CStr(idTarifa)
                                Dim maxPos As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar

                                ' maxPos is compared late-bound. When the catalogue maximum
                                ' exceeds the number of source rows, the arrays grow so the extra
                                ' slots can be filled from the catalogue below.
                                If numPosiciones < maxPos Then
                                    numPosiciones = CInt(maxPos)
                                End If

                                ' With no positions the arrays stay Nothing, which sends the row
                                ' out through Continue For below.
                                If numPosiciones > 0 Then
                                    ReDim posCodigos(numPosiciones)
                                    ReDim posValores(numPosiciones)
                                End If
                                ' elementosLibres gathers source rows whose position column is
                                ' null, each as two column values joined by a separator entry. The
                                ' sums below split each entry on '|'.
                                Dim elementosLibres As New ArrayList(0)

                                ' For each source row with this codExcel, the catalogue is asked
                                ' for the row's position. If that slot is taken, the position
                                ' moves up by one until a free slot is found. A result of 2 with
                                ' slot 2 taken and slot 3 free places the row in slot 3. A
                                ' position past the array's upper bound throws and ends the run.
                                ' udBaremoPadre takes the first non-empty value it meets. A row
                                ' whose position query returns Nothing is left out of both arrays.
                                For Each filaMed As DataRow In filasCodigo
                                    If AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnCatalogo.Open()
                                    If udBaremoPadre.Trim.Length = 0 AndAlso CStr(filaMed(AppGlobals.QueryTexts.GetText(741581275))) = codExcel Then
                                        udBaremoPadre = CStr(filaMed(AppGlobals.ErrorTexts.GetText(741581305)))
                                    End If
                                    If filaMed(AppGlobals.MessageTexts.GetText(741581138)) IsNot DBNull.Value Then
                                        ' The position query combines codPartida, text entries and
                                        ' a code from the source row directly in the command text.
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.MessageTexts.GetText(741581292) & codPartida & AppGlobals.TitleTexts.GetText(741581282) & AppGlobals.TitleTexts.GetText(741581283) & AppGlobals.TitleTexts.GetText(741581280) & filaMed(AppStrings.MiscTexts.GetText(741581117)) & AppGlobals.PromptTexts.GetText(741581280)
                                        posicion = CStr(AppGlobals.AppData.CurrentCommand.ExecuteScalar)
                                        If posicion IsNot Nothing Then
                                            ' CInt(posicion) is the slot index. The position is
                                            ' stepped through CDbl and back to text until an empty
                                            ' slot is reached.
                                            Do While posCodigos(CInt(posicion)) IsNot Nothing
                                                posicion = CStr(CDbl(posicion) + 1)
                                            Loop
                                            If filaMed(AppGlobals.QueryTexts.GetText(741581118)) IsNot Nothing And filaMed(AppGlobals.ErrorTexts.GetText(741581085)) IsNot DBNull.Value Then
                                                posCodigos(CInt(posicion)) = CStr(filaMed(AppStrings.ConfigTexts.GetText(741581270)))
                                                posValores(CInt(posicion)) = CStr(filaMed(AppGlobals.TitleTexts.GetText(741581057)))
                                            Else
                                                posCodigos(CInt(posicion)) = AppGlobals.PromptTexts.GetText(741581147)
                                                posValores(CInt(posicion)) = AppStrings.MiscTexts.GetText(741581125)
                                            End If
                                        Else
                                            ' A row with a null position column cannot be placed
                                            ' in the arrays, so it is kept as an elementosLibres
                                            ' entry instead.
                                            elementosLibres.Add(filaMed(AppStrings.SqlTexts.GetText(741581280)) & AppStrings.SqlTexts.GetText(741581281) & filaMed(AppGlobals.CaptionTexts.GetText(741581305)))
                                        End If
                                    End If
                                Next

                                ' A type-0 row whose codExcel produced no positions is abandoned.
                                ' The catalogue connection is closed here because Continue For
                                ' skips the close and memory release at the end of the row, and no
                                ' breakdown row is added.
                                If posCodigos Is Nothing Then
                                    If AppGlobals.AppData.gg_cnCatalogo IsNot Nothing AndAlso AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Open Then AppGlobals.AppData.gg_cnCatalogo.Close()
                                    Continue For
                                End If

                                ' Every slot still empty, including index 0, is filled from the
                                ' catalogue. The element for idTarifa and that index gives a
                                ' length. The code slot becomes a text entry repeated that many
                                ' times, so length 3 gives three copies. The element's values are
                                ' concatenated into posValores when non-empty.
                                listaCodigos = AppStrings.ConfigTexts.GetText(741581135)
                                listaValores = AppGlobals.TitleTexts.GetText(741581151)
                                For i As Integer = 0 To posCodigos.Length - 1
                                    If posCodigos(i) Is Nothing Then
                                        AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppStrings.ConfigTexts.GetText(741581304) & CStr(idTarifa) & AppGlobals.LabelTexts.GetText(741581289) & CStr(i)
                                        ' idElemento and longitud are converted with CInt, so a
                                        ' query that returns no row gives 0. The code slot then
                                        ' keeps only its starting text entry, and the values query
                                        ' runs for element 0.
                                        Dim idElemento As Integer = CInt(AppGlobals.AppData.CurrentCommand.ExecuteScalar)
                                        AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.ErrorTexts.GetText(741581298) & CStr(idElemento)
                                        Dim longitud As Integer = CInt(AppGlobals.AppData.CurrentCommand.ExecuteScalar)
                                        Dim relleno As String = AppGlobals.MessageTexts.GetText(741581149)
                                        For j As Integer = 0 To longitud - 1
                                            relleno &= AppGlobals.MessageTexts.GetText(741581284)
                                        Next
                                        posCodigos(i) = relleno
                                        Dim dsElemento As New DataSet
                                        ' The OleDb adapter reads the element's values into a
                                        ' local DataSet through the shared catalogue connection.
                                        ' Each value is then appended with a separator entry after
                                        ' it.
                                        Dim daElemento As New OleDb.OleDbDataAdapter(AppGlobals.CaptionTexts.GetText(741581303) & CStr(idElemento) & AppGlobals.MessageTexts.GetText(741581285), AppGlobals.AppData.gg_cnCatalogo)
                                        daElemento.Fill(dsElemento, AppStrings.SqlTexts.GetText(741581308))
                                        Dim textoValores As String = AppGlobals.LabelTexts.GetText(741581126)
                                        For Each filaElem As DataRow In dsElemento.Tables(AppGlobals.ErrorTexts.GetText(741581297)).Rows
                                            textoValores = textoValores & filaElem(AppGlobals.QueryTexts.GetText(741581082)) & AppGlobals.CaptionTexts.GetText(741581152)
                                        Next
                                        If textoValores.Trim.Length > 0 Then
                                            posValores(i) = textoValores
                                        End If
                                    End If
                                Next
                                ' listaCodigos and listaValores are rebuilt by appending every
                                ' slot after a separator entry and trimming at each step. A slot
                                ' that is Nothing adds no text but still adds its separator.
                                For Each codigo As String In posCodigos
                                    listaCodigos = (listaCodigos & AppGlobals.QueryTexts.GetText(741581278) & codigo).Trim
                                Next
                                For Each valorPos As String In posValores
                                    listaValores = (listaValores & AppStrings.MiscTexts.GetText(741581287) & valorPos).Trim
                                Next
                                ' DL_General.getFuncion receives idTarifa and codCatFab joined to
                                ' codFab by a separator entry. An empty result discards
                                ' elementosLibres, so none of their sums are used.
                                codFuncion = DataLayer.DL_General.getFuncion(CStr(idTarifa), codCatFab & AppStrings.SqlTexts.GetText(741581274) & codFab)
                                If codFuncion.ToString.Trim.Length = 0 Then
                                    elementosLibres = New ArrayList(0)
                                End If

                                ' The sums for elementosLibres and for the rest of the group start
                                ' from values parsed with CDbl from text entries. The plain sums
                                ' start at zero. filtroExcluir grows into a clause that keeps the
                                ' elementosLibres values out of the group sum.
                                Dim filtroSuma As String = String.Empty
                                Dim esPrimerElemento As Boolean = True
                                Dim primerCodigo As String = String.Empty
                                Dim puntosLibres As Double = CDbl(AppGlobals.CaptionTexts.GetText(741581166))
                                Dim saneamientoLibres As Double = CDbl(AppGlobals.MessageTexts.GetText(741581141))
                                Dim pmkLibres As Double = CDbl(AppGlobals.TitleTexts.GetText(741581166))
                                Dim pm2kLibres As Double = CDbl(AppStrings.MiscTexts.GetText(741581142))
                                Dim saneamientoGrupo As Double = CDbl(AppStrings.SqlTexts.GetText(741581164))
                                Dim puntosGrupo As Double = CDbl(AppGlobals.CaptionTexts.GetText(741581166))
                                Dim pmkGrupo As Double = CDbl(AppGlobals.MessageTexts.GetText(741581141))
                                Dim pm2kGrupo As Double = CDbl(AppGlobals.TitleTexts.GetText(741581166))
                                Dim puntosSuma As Double = 0
                                Dim saneamientoSuma As Double = 0
                                Dim pmkSuma As Double = 0
                                Dim pm2kSuma As Double = 0
                                Dim filtroExcluir As String = AppGlobals.CaptionTexts.GetText(741581123)
                                Dim importeEspecialSuma As Double = 0
                                Dim importeExtraSuma As Double = 0

                                ' With elementosLibres entries, filtroSuma is built from the first
                                ' entry's code plus every entry's value, and four amounts are
                                ' summed over matching rows of this g_id_presupuesto. A second
                                ' filter, on the first code plus the exclusion clause, sums the
                                ' rest of the group. Each += on a DataRow value is late-bound, so
                                ' these columns must hold numbers.
                                If elementosLibres.Count > 0 Then
                                    hayElementosLibres = True
                                    For Each elemento As String In elementosLibres
                                        Dim partes() As String = elemento.Split("|"c)
                                        If esPrimerElemento Then
                                            ' filtroSuma starts from the first entry's code, and
                                            ' each entry adds one clause with its value.
                                            ' filtroExcluir uses one entry before the first value
                                            ' and another before each later one. A closing entry
                                            ' is appended once the loop ends.
                                            filtroSuma = AppGlobals.MessageTexts.GetText(741581294) & partes(0)
                                            primerCodigo = partes(0)
                                            esPrimerElemento = False
                                        End If
                                        filtroSuma = filtroSuma & AppGlobals.LabelTexts.GetText(741581311) & partes(1)
                                        If filtroExcluir.Length = 0 Then
                                            filtroExcluir = filtroExcluir & AppStrings.ConfigTexts.GetText(741581300) & partes(1)
                                        Else
                                            filtroExcluir = filtroExcluir & AppStrings.ConfigTexts.GetText(741581298) & partes(1)
                                        End If
                                    Next
                                    If filtroExcluir.Length > 0 Then
                                        filtroExcluir &= AppGlobals.PromptTexts.GetText(741581301)
                                    End If
                                    filtroSuma = filtroSuma & AppGlobals.QueryTexts.GetText(741581292) & CStr(g_id_presupuesto)
                                    For Each filaSuma As DataRow In dtDesglose.Select(filtroSuma)
                                        puntosLibres += filaSuma(AppGlobals.MessageTexts.GetText(741581169))
                                        saneamientoLibres += filaSuma(AppGlobals.ErrorTexts.GetText(741581083))
                                        pmkLibres += filaSuma(AppGlobals.TitleTexts.GetText(741581107))
                                        pm2kLibres += filaSuma(AppGlobals.QueryTexts.GetText(741581091))
                                    Next
                                    pmSaneamientoTotal = 0
                                    filtroSuma = AppStrings.MiscTexts.GetText(741581281) & primerCodigo & AppGlobals.PromptTexts.GetText(741581297) & CStr(g_id_presupuesto) & filtroExcluir
                                    For Each filaSuma As DataRow In dtDesglose.Select(filtroSuma)
                                        saneamientoGrupo += filaSuma(AppGlobals.PromptTexts.GetText(741581257))
                                        puntosGrupo += filaSuma(AppGlobals.MessageTexts.GetText(741581169))
                                        pmkGrupo += filaSuma(AppGlobals.ErrorTexts.GetText(741581057))
                                        pm2kGrupo += filaSuma(AppGlobals.TitleTexts.GetText(741581082))
                                    Next
                                Else
                                    ' Without elementosLibres entries, the sums run over all
                                    ' dtDesglose rows sharing codExcel and g_id_presupuesto, and
                                    ' also include their special and extra amounts.
                                    filtroSuma = AppStrings.SqlTexts.GetText(741581296) & codExcel & AppGlobals.QueryTexts.GetText(741581292) & CStr(g_id_presupuesto)
                                    For Each filaSuma As DataRow In dtDesglose.Select(filtroSuma)
                                        saneamientoSuma += filaSuma(AppGlobals.MessageTexts.GetText(741581171))
                                        puntosSuma += filaSuma(AppGlobals.ErrorTexts.GetText(741581304))
                                        pmkSuma += filaSuma(AppGlobals.TitleTexts.GetText(741581107))
                                        pm2kSuma += filaSuma(AppGlobals.QueryTexts.GetText(741581091))
                                        importeEspecialSuma += filaSuma(AppStrings.MiscTexts.GetText(741581081))
                                        importeExtraSuma += filaSuma(AppStrings.ConfigTexts.GetText(741581059))
                                    Next
                                End If

                                ' The catalogue lookup for a type-0 row passes listaValores,
                                ' udBaremoPadre and the assembled descriptions. The result
                                ' supplies the special names, functions, point values and unit.
                                ' DL_General.aplicaParametros then works on the row's price
                                ' values, and the totals are taken from them afterwards.
                                datos = Nothing
                                datos = DataLayer.DL_General.getDatosDLS(nomCatalogo, codCatFab, codFab, codRec, listaValores, codRem, codCap, altoEsp, largoEsp, fondoEsp, altoEspOrig, largoEspOrig, fondoEspOrig, udBaremoPadre, esEspecial, AppGlobals.LabelTexts.GetText(741581284), esComp, descripPartida, descripPartidaAux, esEspecialAlto, esEspecialLargo, esEspecialFondo)
                                ignoraIncremento = datos.GetIgnoresSpecialIncrement
                                nombreLargo = datos.GetSpecialLengthName
                                nombreAlto = datos.GetSpecialHeightName
                                nombreFondo = datos.GetSpecialDepthName
                                codFuncionAux = datos.GetAuxFunction
                                codFuncion = datos.GetCalculateFunction
                                esDecodata = datos.GetIsDecodata
                                puntos = datos.GetPointValue
                                plus = datos.GetPlus
                                puntosMin = datos.GetMinimumPointValue
                                puntosMax = datos.GetMaximumPointValue
                                ' A unit equal to one text entry is replaced by another entry; any
                                ' other unit is used as returned.
                                If datos.GetUnit <> AppGlobals.LabelTexts.GetText(741581126) Then
                                    unidad = datos.GetUnit
                                Else
                                    unidad = AppGlobals.TitleTexts.GetText(741581151)
                                End If
                                ' medicion keeps its per-row default unless the catalogue returns
                                ' a measurement that differs from a text entry.
                                If datos.GetMeasurement <> AppStrings.SqlTexts.GetText(741581131) Then
                                    medicion = datos.GetMeasurement
                                End If
                                textoPosiciones = datos.GetPositionsText
                                importeEspecial = datos.GetSpecialAmount
                                ' DL_General.aplicaParametros receives nFichero, codPartida, the
                                ' point bounds, the special flags, medicion, the CodeBox text,
                                ' tipoPrecio, nivel, unidad and the amounts. The values these
                                ' variables hold afterwards are what the totals and the new row
                                ' use.
                                DataLayer.DL_General.aplicaParametros(nFichero, codPartida, puntos, plus, puntosMin, puntosMax, pmSaneamiento, pmk, pm2k, esEspecial, esEspecialLargo, esEspecialAlto, esEspecialFondo, ignoraIncremento, medicion, CodeBox.Text, tipoPrecio, nivel, unidad, AppGlobals.PromptTexts.GetText(741581170), importeEspecial, importeExtra, True, True)
                                pmSaneamientoTotal = pmSaneamiento
                                ' importeTotal is fixed here from the catalogue points and special
                                ' amount. Only the no-elementosLibres case with zero catalogue
                                ' points computes it again from the sums.
                                importeTotal = puntos + importeEspecial

                                ' With elementosLibres entries there are three cases. Zero
                                ' catalogue points take the free and group sums alone, so free 10
                                ' and group 20 give 30. With partidaLibre, both sums are added to
                                ' the catalogue values. Otherwise only the group sum is added. The
                                ' totals are copied back so the row stores the combined figures.
                                If elementosLibres.Count > 0 Then
                                    If puntos = 0 Then
                                        puntos = puntosLibres + puntosGrupo
                                        pmSaneamientoTotal = saneamientoGrupo + saneamientoLibres
                                        pmkTotal = pmkGrupo + pmkLibres
                                        pm2kTotal = pm2kGrupo + pm2kLibres
                                    ElseIf partidaLibre Then
                                        puntos += puntosLibres + puntosGrupo
                                        pmSaneamientoTotal += saneamientoGrupo + saneamientoLibres
                                        pmkTotal = pmk + pmkGrupo + pmkLibres
                                        pm2kTotal = pm2k + pm2kGrupo + pm2kLibres
                                    Else
                                        puntos += puntosGrupo
                                        pmSaneamientoTotal += saneamientoGrupo
                                        pmkTotal = pmk + pmkGrupo
                                        pm2kTotal = pm2k + pm2kGrupo
                                    End If
                                    pmSaneamiento = pmSaneamientoTotal
                                    pmk = pmkTotal
                                    pm2k = pm2kTotal
                                Else
                                    ' Without elementosLibres entries, zero catalogue points take
                                    ' all the sums, including the special and extra amounts. So 0
                                    ' points with a sum of 120 and a special sum of 30 give
                                    ' importeTotal 150. With partidaLibre the sums are added to
                                    ' the catalogue values; otherwise the catalogue values stand.
                                    If puntos = 0 Then
                                        puntos = puntosSuma
                                        pmSaneamientoTotal = saneamientoSuma
                                        pmkTotal = pmkSuma
                                        pm2kTotal = pm2kSuma
                                        importeTotal = puntos + importeEspecialSuma
                                        importeEspecial = importeEspecialSuma
                                        importeExtra = importeExtraSuma
                                    ElseIf partidaLibre Then
                                        puntos += puntosSuma
                                        pmSaneamientoTotal += saneamientoSuma
                                        pmkTotal = pmk + pmkSuma
                                        pm2kTotal = pm2k + pm2kSuma
                                    Else
                                        pmkTotal = pmk
                                        pm2kTotal = pm2k
                                    End If
                                    pmSaneamiento = pmSaneamientoTotal
                                    pmk = pmkTotal
                                    pm2k = pm2kTotal
                                End If

                                ' Special names returned by the catalogue override the flags. One
                                ' entry forces the dimension special. Another clears the dimension
                                ' and its pending value, and drops esEspecial only when that
                                ' dimension was the only special one. So a row where only the
                                ' height was special becomes non-special, while one with special
                                ' height and depth stays special.
                                If datos.GetSpecialHeightName = AppGlobals.QueryTexts.GetText(741581162) Then
                                    esEspecialAlto = True
                                    esEspecial = True
                                ElseIf datos.GetSpecialHeightName = AppGlobals.TitleTexts.GetText(741581137) Then
                                    If esEspecialAlto And Not esEspecialLargo And Not esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialAlto = False
                                    pendienteAlto = False
                                End If
                                If datos.GetSpecialLengthName = AppGlobals.CaptionTexts.GetText(741581157) Then
                                    esEspecial = True
                                    esEspecialLargo = True
                                ElseIf datos.GetSpecialLengthName = AppGlobals.LabelTexts.GetText(741581303) Then
                                    If Not esEspecialAlto And esEspecialLargo And Not esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialLargo = False
                                    pendienteLargo = False
                                End If
                                If datos.GetSpecialDepthName = AppGlobals.QueryTexts.GetText(741581162) Then
                                    esEspecial = True
                                    esEspecialFondo = True
                                ElseIf datos.GetSpecialDepthName = AppGlobals.TitleTexts.GetText(741581137) Then
                                    If Not esEspecialAlto And Not esEspecialLargo And esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialFondo = False
                                    pendienteFondo = False
                                End If

                                ' A non-empty catalogue summary rebuilds the special text. In
                                ' special mode (codigoModo equal to a parsed entry), each special
                                ' dimension adds a translated label and its value times 100 and
                                ' clears its pending flag. The value comes from the parsed
                                ' override when there was one, otherwise from the special
                                ' dimension; 1.25 shows as 125. With an empty summary,
                                ' textoEspecial keeps the previous row's text, since it is not
                                ' reset per row.
                                If datos.GetSummary.Trim.Length > 0 Then
                                    textoPartida = datos.GetSummary
                                    textoEspecial = AppGlobals.QueryTexts.GetText(741581135)
                                    If esEspecial Then
                                        If codigoModo = CDbl(AppGlobals.MessageTexts.GetText(741581141)) Then
                                            If esEspecialAlto Then
                                                If altoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppStrings.MiscTexts.GetText(741581287) & DataLayer.DL_General.traducir(AppGlobals.QueryTexts.GetText(741581284)) & AppGlobals.ErrorTexts.GetText(741581186) & CStr(CDbl(altoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppGlobals.ErrorTexts.GetText(741581186) & DataLayer.DL_General.traducir(AppGlobals.MessageTexts.GetText(741581303)) & AppGlobals.CaptionTexts.GetText(741581152) & CStr(CDbl(altoEsp) * 100)
                                                End If
                                                pendienteAlto = False
                                            End If
                                            If esEspecialLargo Then
                                                If largoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppGlobals.ErrorTexts.GetText(741581186) & DataLayer.DL_General.traducir(AppGlobals.MessageTexts.GetText(741581080)) & AppGlobals.CaptionTexts.GetText(741581152) & CStr(CDbl(largoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppGlobals.CaptionTexts.GetText(741581152) & DataLayer.DL_General.traducir(AppGlobals.LabelTexts.GetText(741581301)) & AppStrings.ConfigTexts.GetText(741581088) & CStr(CDbl(largoEsp) * 100)
                                                End If
                                                pendienteLargo = False
                                            End If
                                            If esEspecialFondo Then
                                                If fondoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppGlobals.CaptionTexts.GetText(741581152) & DataLayer.DL_General.traducir(AppGlobals.LabelTexts.GetText(741581297)) & AppStrings.ConfigTexts.GetText(741581088) & CStr(CDbl(fondoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppStrings.ConfigTexts.GetText(741581088) & DataLayer.DL_General.traducir(AppStrings.MiscTexts.GetText(741581271)) & AppGlobals.TitleTexts.GetText(741581155) & CStr(CDbl(fondoEsp) * 100)
                                                End If
                                                pendienteFondo = False
                                            End If
                                        End If
                                    ElseIf (pendienteAlto Or pendienteFondo Or pendienteLargo) AndAlso codigoModo = CDbl(AppGlobals.LabelTexts.GetText(741581137)) Then
                                        ' This runs only when the row is not special and
                                        ' codigoModo equals another entry. The pending values left
                                        ' by earlier type-1 rows are written, each cleared after
                                        ' use so it appears once.
                                        If pendienteAlto Then
                                            textoEspecial = textoEspecial & AppGlobals.QueryTexts.GetText(741581278) & DataLayer.DL_General.traducir(AppGlobals.TitleTexts.GetText(741581299)) & AppGlobals.MessageTexts.GetText(741581072) & CStr(CDbl(altoPendiente) * 100)
                                            pendienteAlto = False
                                        End If
                                        If pendienteLargo Then
                                            textoEspecial = textoEspecial & AppStrings.ConfigTexts.GetText(741581088) & DataLayer.DL_General.traducir(AppStrings.MiscTexts.GetText(741581299)) & AppGlobals.TitleTexts.GetText(741581155) & CStr(CDbl(largoPendiente) * 100)
                                            pendienteLargo = False
                                        End If
                                        If pendienteFondo Then
                                            textoEspecial = textoEspecial & AppGlobals.LabelTexts.GetText(741581163) & DataLayer.DL_General.traducir(AppStrings.SqlTexts.GetText(741581094)) & AppStrings.MiscTexts.GetText(741581287) & CStr(CDbl(fondoPendiente) * 100)
                                            pendienteFondo = False
                                        End If
                                    End If
                                End If
                            Else
                                ' A type-1 row is looked up with its own listaCodigos, udBaremo
                                ' and descripAux. The special flags are then taken from the
                                ' catalogue result, replacing those computed from the dimension
                                ' comparison.
                                datos = DataLayer.DL_General.getDatosDLS(nomCatalogo, codCatFab, codFab, codRec, listaCodigos, codRem, codCap, altoEsp, largoEsp, fondoEsp, altoEspOrig, largoEspOrig, fondoEspOrig, udBaremo, esEspecial, AppGlobals.QueryTexts.GetText(741581306), esComp, descripAux, descripAux, esEspecialAlto, esEspecialLargo, esEspecialFondo)
                                esEspecialLargo = datos.GetSpecialLength
                                esEspecialAlto = datos.GetSpecialHeight
                                esEspecialFondo = datos.GetSpecialDepth
                                ignoraIncremento = datos.GetIgnoresSpecialIncrement
                                nombreLargo = datos.GetSpecialLengthName
                                nombreAlto = datos.GetSpecialHeightName
                                nombreFondo = datos.GetSpecialDepthName
                                codFuncionAux = datos.GetAuxFunction
                                codFuncion = datos.GetCalculateFunction
                                esDecodata = datos.GetIsDecodata

                                ' The same special-text rules as for type-0 rows apply, using this
                                ' row's catalogue summary and the same pending values.
                                If datos.GetSummary.Trim.Length > 0 Then
                                    textoPartida = datos.GetSummary
                                    textoEspecial = AppGlobals.PromptTexts.GetText(741581147)
                                    If esEspecial Then
                                        If codigoModo = CDbl(AppStrings.SqlTexts.GetText(741581164)) Then
                                            If esEspecialAlto Then
                                                If altoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppGlobals.MessageTexts.GetText(741581072) & DataLayer.DL_General.traducir(AppGlobals.PromptTexts.GetText(741581300)) & AppGlobals.LabelTexts.GetText(741581163) & CStr(CDbl(altoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppGlobals.LabelTexts.GetText(741581163) & DataLayer.DL_General.traducir(AppStrings.SqlTexts.GetText(741581289)) & AppStrings.MiscTexts.GetText(741581287) & CStr(CDbl(altoEsp) * 100)
                                                End If
                                                pendienteAlto = False
                                            End If
                                            If esEspecialLargo Then
                                                If largoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppGlobals.LabelTexts.GetText(741581163) & DataLayer.DL_General.traducir(AppStrings.SqlTexts.GetText(741581303)) & AppStrings.MiscTexts.GetText(741581287) & CStr(CDbl(largoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppStrings.MiscTexts.GetText(741581287) & DataLayer.DL_General.traducir(AppGlobals.QueryTexts.GetText(741581293)) & AppGlobals.ErrorTexts.GetText(741581186) & CStr(CDbl(largoEsp) * 100)
                                                End If
                                                pendienteLargo = False
                                            End If
                                            If esEspecialFondo Then
                                                If fondoTexto.Trim.Length > 0 Then
                                                    textoEspecial = textoEspecial & AppStrings.MiscTexts.GetText(741581287) & DataLayer.DL_General.traducir(AppGlobals.QueryTexts.GetText(741581291)) & AppGlobals.ErrorTexts.GetText(741581186) & CStr(CDbl(fondoParam) * 100)
                                                Else
                                                    textoEspecial = textoEspecial & AppGlobals.ErrorTexts.GetText(741581186) & DataLayer.DL_General.traducir(AppGlobals.MessageTexts.GetText(741581306)) & AppGlobals.CaptionTexts.GetText(741581152) & CStr(CDbl(fondoEsp) * 100)
                                                End If
                                                pendienteFondo = False
                                            End If
                                        End If
                                    ElseIf (pendienteAlto Or pendienteFondo Or pendienteLargo) AndAlso codigoModo = CDbl(AppGlobals.QueryTexts.GetText(741581146)) Then
                                        If pendienteAlto Then
                                            textoEspecial = textoEspecial & AppGlobals.PromptTexts.GetText(741581131) & DataLayer.DL_General.traducir(AppGlobals.CaptionTexts.GetText(741581100)) & AppStrings.SqlTexts.GetText(741581287) & CStr(CDbl(altoPendiente) * 100)
                                            pendienteAlto = False
                                        End If
                                        If pendienteLargo Then
                                            textoEspecial = textoEspecial & AppGlobals.ErrorTexts.GetText(741581186) & DataLayer.DL_General.traducir(AppGlobals.MessageTexts.GetText(741581080)) & AppGlobals.CaptionTexts.GetText(741581152) & CStr(CDbl(largoPendiente) * 100)
                                            pendienteLargo = False
                                        End If
                                        If pendienteFondo Then
                                            textoEspecial = textoEspecial & AppGlobals.QueryTexts.GetText(741581278) & DataLayer.DL_General.traducir(AppGlobals.TitleTexts.GetText(741581300)) & AppGlobals.MessageTexts.GetText(741581072) & CStr(CDbl(fondoPendiente) * 100)
                                            pendienteFondo = False
                                        End If
                                    End If
                                End If

                                ' This applies when the row has a udBaremo and the catalogue a
                                ' measurement formula, both differing from text entries. Each
                                ' dimension whose marker appears in the formula stops being
                                ' special, and if none remain special, esEspecial is cleared.
                                If (udBaremo.Trim.Length > 0 And udBaremo.Trim <> AppStrings.SqlTexts.GetText(741581164)) AndAlso (datos.GetMeasurementFormula.Trim.Length > 0 And datos.GetMeasurementFormula.Trim <> AppGlobals.ErrorTexts.GetText(741581156)) Then
                                    If esEspecialLargo AndAlso datos.GetMeasurementFormula.IndexOf(AppGlobals.TitleTexts.GetText(741581083)) > -1 Then
                                        esEspecialLargo = False
                                    End If
                                    If esEspecialAlto AndAlso datos.GetMeasurementFormula.IndexOf(AppGlobals.PromptTexts.GetText(741581256)) > -1 Then
                                        esEspecialAlto = False
                                    End If
                                    If esEspecialFondo AndAlso datos.GetMeasurementFormula.IndexOf(AppStrings.SqlTexts.GetText(741581175)) > -1 Then
                                        esEspecialFondo = False
                                    End If
                                    If Not esEspecialLargo And Not esEspecialAlto And Not esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                End If

                                ' The catalogue's special names override the flags as for type-0
                                ' rows, but here the pending flags are left untouched.
                                If datos.GetSpecialHeightName = AppGlobals.ErrorTexts.GetText(741581187) Then
                                    esEspecialAlto = True
                                    esEspecial = True
                                ElseIf datos.GetSpecialHeightName = AppGlobals.MessageTexts.GetText(741581301) Then
                                    If esEspecialAlto And Not esEspecialLargo And Not esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialAlto = False
                                End If
                                If datos.GetSpecialLengthName = AppGlobals.QueryTexts.GetText(741581162) Then
                                    esEspecial = True
                                    esEspecialLargo = True
                                ElseIf datos.GetSpecialLengthName = AppGlobals.TitleTexts.GetText(741581137) Then
                                    If Not esEspecialAlto And esEspecialLargo And Not esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialLargo = False
                                End If
                                If datos.GetSpecialDepthName = AppStrings.ConfigTexts.GetText(741581200) Then
                                    esEspecial = True
                                    esEspecialFondo = True
                                ElseIf datos.GetSpecialDepthName = AppStrings.MiscTexts.GetText(741581285) Then
                                    If Not esEspecialAlto And Not esEspecialLargo And esEspecialFondo Then
                                        esEspecial = False
                                    End If
                                    esEspecialFondo = False
                                End If

                                ' A zero catalogue point value falls back to pmSaneamiento. The
                                ' row then goes through DL_General.aplicaParametros like a type-0
                                ' row, and importeTotal becomes the resulting points plus the
                                ' special amount.
                                If datos.GetPointValue = 0 Then
                                    puntos = pmSaneamiento
                                Else
                                    puntos = datos.GetPointValue
                                End If
                                plus = datos.GetPlus
                                puntosMin = datos.GetMinimumPointValue
                                puntosMax = datos.GetMaximumPointValue
                                If datos.GetUnit <> AppGlobals.LabelTexts.GetText(741581126) Then
                                    unidad = datos.GetUnit
                                Else
                                    unidad = AppGlobals.TitleTexts.GetText(741581151)
                                End If
                                If datos.GetMeasurement <> AppStrings.SqlTexts.GetText(741581131) Then
                                    medicion = datos.GetMeasurement
                                End If
                                importeEspecial = datos.GetSpecialAmount
                                DataLayer.DL_General.aplicaParametros(nFichero, codPartida, puntos, plus, puntosMin, puntosMax, pmSaneamiento, pmk, pm2k, esEspecial, esEspecialLargo, esEspecialAlto, esEspecialFondo, ignoraIncremento, medicion, CodeBox.Text, tipoPrecio, nivel, unidad, AppGlobals.MessageTexts.GetText(741581172), importeEspecial, importeExtra, True, True)
                                textoPosiciones = datos.GetPositionsText
                                importeTotal = puntos + importeEspecial
                            End If

                            ' For both types, a non-empty catalogue reference, description,
                            ' catalogue name and order each replace their defaults.
                            If datos.GetReference.Trim.Length > 0 Then
                                codPartida = datos.GetReference
                            End If
                            If resum.Trim.Length > 0 Then
                                ' resum is appended after a separator entry even when the
                                ' catalogue summary has replaced textoPartida.
                                textoPartida = textoPartida & AppStrings.MiscTexts.GetText(741581133) & resum
                            End If
                            If datos.GetDescription.Trim.Length > 0 Then
                                descripcion = datos.GetDescription
                            End If
                            If datos.GetCatalogName.Trim.Length > 0 Then
                                nombreCatalogo = datos.GetCatalogName
                            End If
                            If datos.GetDlsOrder.Trim.Length > 0 Then
                                ordenDls = datos.GetDlsOrder
                            End If
                            textoPosiciones = datos.GetPositionsText
                            ' The image is looked up for every inserted row, by catalogue, codRec
                            ' and tipoFila.
                            ficheroImagen = CType(DataLayer.DL_General.getImagenElementoGrupo(nomCatalogo, codRec, tipoFila), Byte())

                            ' For type-1 rows, valorGrupo comes from a column unless the value is
                            ' null or equals a text entry. Type-0 rows keep the per-row default.
                            If tipoFila = 1 Then
                                Dim valorCelda As Object = dtrFich(AppGlobals.PromptTexts.GetText(741581206))
                                If valorCelda IsNot DBNull.Value AndAlso valorCelda <> AppGlobals.LabelTexts.GetText(741581208) Then
                                    valorGrupo = CStr(valorCelda)
                                End If
                            End If

                            ' Errors from type-1 rows with codigoModo 0 go straight into
                            ' g_texto_error; those with another mode are buffered in
                            ' g_texto_error_aux. A type-0 row writes a heading with its codPartida
                            ' when it or the buffer has errors, then adds its own error and the
                            ' buffer, and clears the buffer. Buffered errors are therefore
                            ' reported under the next type-0 row processed. Neither field is
                            ' cleared at the start of this method.
                            If tipoFila = 1 Then
                                If codigoModo = 0 Then
                                    If datos.GetHasError Then
                                        g_texto_error = g_texto_error & datos.GetErrorText & AppStrings.ConfigTexts.GetText(741581228)
                                    End If
                                ElseIf datos.GetHasError Then
                                    g_texto_error_aux = g_texto_error_aux & datos.GetErrorText & AppGlobals.CaptionTexts.GetText(741581229)
                                End If
                            Else
                                If datos.GetHasError Or g_texto_error_aux.Trim.Length > 0 Then
                                    g_texto_error = g_texto_error & AppStrings.MiscTexts.GetText(741581214) & codPartida & AppGlobals.ErrorTexts.GetText(741581244)
                                End If
                                If datos.GetHasError Then
                                    g_texto_error = g_texto_error & datos.GetErrorText & AppGlobals.PromptTexts.GetText(741581097)
                                End If
                                If g_texto_error_aux.Trim.Length > 0 Then
                                    g_texto_error = g_texto_error & g_texto_error_aux & AppStrings.SqlTexts.GetText(741581215)
                                    g_texto_error_aux = AppGlobals.TitleTexts.GetText(741581151)
                                End If
                            End If

                            ' Builds the breakdown row. Each name must match a column created
                            ' above. A value the column's type cannot take makes the assignment or
                            ' Rows.Add throw, ending the run.
                            If insertarFila Then
                                Dim nuevaFila As DataRow = dtDesglose.NewRow
                                nuevaFila(AppStrings.SqlTexts.GetText(741581154)) = idRegistro
                                nuevaFila(AppStrings.ConfigTexts.GetText(741581210)) = nFichero
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581202)) = idCatFabModificado
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581178)) = codPartida
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581203)) = codRec
                                nuevaFila(AppStrings.SqlTexts.GetText(741581077)) = textoPartida
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581159)) = textoEspecial.Trim
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581072)) = textoNotas.Trim
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581169)) = descripcion
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581230)) = descripcionAux
                                nuevaFila(AppStrings.SqlTexts.GetText(741581068)) = altoEsp
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581275)) = largoEsp
                                nuevaFila(AppStrings.MiscTexts.GetText(741581070)) = fondoEsp
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581291)) = altoEspOrig
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581174)) = largoEspOrig
                                nuevaFila(AppStrings.SqlTexts.GetText(741581290)) = fondoEspOrig
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581173)) = nivel
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581229)) = g_id_presupuesto
                                nuevaFila(AppGlobals.ErrorTexts.GetText(741581168)) = codigoModo
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581209)) = valorP
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581059)) = valorE
                                nuevaFila(AppStrings.SqlTexts.GetText(741581202)) = valorM
                                nuevaFila(AppStrings.MiscTexts.GetText(741581174)) = codExcel
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581156)) = tipoFila
                                nuevaFila(AppGlobals.LabelTexts.GetText(741581231)) = esEspecial
                                nuevaFila(AppStrings.SqlTexts.GetText(741581056)) = esEspecialLargo
                                nuevaFila(AppStrings.ConfigTexts.GetText(741581133)) = esEspecialAlto
                                nuevaFila(AppStrings.MiscTexts.GetText(741581085)) = esEspecialFondo
                                nuevaFila(AppGlobals.QueryTexts.GetText(741581203)) = ignoraIncremento
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581246)) = nombreLargo
                                nuevaFila(AppStrings.SqlTexts.GetText(741581082)) = nombreAlto
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581060)) = nombreFondo
                                nuevaFila(AppStrings.MiscTexts.GetText(741581090)) = esDecodata
                                nuevaFila(AppGlobals.QueryTexts.GetText(741581190)) = bPrioridad
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581116)) = codFuncionAux
                                nuevaFila(AppStrings.SqlTexts.GetText(741581184)) = codFuncion
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581058)) = listaCodigos
                                nuevaFila(AppStrings.MiscTexts.GetText(741581072)) = pmk
                                nuevaFila(AppGlobals.QueryTexts.GetText(741581091)) = pm2k
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581075)) = medicion
                                nuevaFila(AppStrings.SqlTexts.GetText(741581102)) = tipoPrecio
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581276)) = codRem
                                nuevaFila(AppStrings.MiscTexts.GetText(741581076)) = codCap
                                ' IIf evaluates both branches and returns Object, so a missing
                                ' image is stored as DBNull instead of Nothing.
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581230)) = IIf(ficheroImagen Is Nothing, DBNull.Value, ficheroImagen)
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581206)) = unidad
                                nuevaFila(AppStrings.SqlTexts.GetText(741581308)) = marcaFila
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581060)) = parametros
                                ' A row without a measurement formula stores a text entry in its
                                ' place.
                                If datos.GetMeasurementFormula.Length > 0 Then
                                    nuevaFila(AppGlobals.CaptionTexts.GetText(741581093)) = datos.GetMeasurementFormula
                                Else
                                    nuevaFila(AppGlobals.PromptTexts.GetText(741581085)) = AppStrings.MiscTexts.GetText(741581125)
                                End If
                                nuevaFila(AppStrings.SqlTexts.GetText(741581097)) = pmSaneamientoTotal
                                nuevaFila(AppStrings.ConfigTexts.GetText(741581226)) = pmkTotal
                                nuevaFila(AppStrings.MiscTexts.GetText(741581094)) = pm2kTotal
                                ' For type-0 rows, a positive pmSaneamientoTotal is stored and
                                ' then reset to 0. Otherwise, and always for type-1 rows, the
                                ' row's pmSaneamiento is stored.
                                If tipoFila = 0 Then
                                    If pmSaneamientoTotal > 0 Then
                                        nuevaFila(AppGlobals.ErrorTexts.GetText(741581083)) = pmSaneamientoTotal
                                        pmSaneamientoTotal = 0
                                    Else
                                        nuevaFila(AppGlobals.QueryTexts.GetText(741581282)) = pmSaneamiento
                                    End If
                                Else
                                    nuevaFila(AppStrings.MiscTexts.GetText(741581080)) = pmSaneamiento
                                End If
                                nuevaFila(AppGlobals.QueryTexts.GetText(741581213)) = puntos
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581202)) = plus
                                ' The amount columns are chosen by reading back values just
                                ' written to this new row. A Boolean column and two numeric
                                ' comparisons decide which set of three columns receives
                                ' importeEspecial, importeExtra and importeTotal. Type-1 rows make
                                ' this test only when a numeric column of the row is 0; other rows
                                ' use a third set. All of these tests are late-bound.
                                If tipoFila = 0 Then
                                    If nuevaFila(AppStrings.MiscTexts.GetText(741581062)) And CDbl(nuevaFila(AppStrings.SqlTexts.GetText(741581251))) <> CDbl(nuevaFila(AppGlobals.QueryTexts.GetText(741581282))) And CDbl(nuevaFila(AppStrings.ConfigTexts.GetText(741581310))) < CDbl(nuevaFila(AppGlobals.TitleTexts.GetText(741581086))) Then
                                        nuevaFila(AppGlobals.CaptionTexts.GetText(741581065)) = importeEspecial
                                        nuevaFila(AppGlobals.LabelTexts.GetText(741581252)) = importeExtra
                                        nuevaFila(AppStrings.SqlTexts.GetText(741581086)) = importeTotal
                                    Else
                                        nuevaFila(AppGlobals.MessageTexts.GetText(741581258)) = importeEspecial
                                        nuevaFila(AppGlobals.PromptTexts.GetText(741581066)) = importeExtra
                                        nuevaFila(AppGlobals.CaptionTexts.GetText(741581072)) = importeTotal
                                    End If
                                ElseIf tipoFila = 1 And nuevaFila(AppGlobals.TitleTexts.GetText(741581172)) = 0 Then
                                    If nuevaFila(AppGlobals.ErrorTexts.GetText(741581260)) And CDbl(nuevaFila(AppGlobals.QueryTexts.GetText(741581213))) <> CDbl(nuevaFila(AppGlobals.MessageTexts.GetText(741581171))) And CDbl(nuevaFila(AppGlobals.TitleTexts.GetText(741581249))) < CDbl(nuevaFila(AppGlobals.PromptTexts.GetText(741581257))) Then
                                        nuevaFila(AppStrings.ConfigTexts.GetText(741581060)) = importeEspecial
                                        nuevaFila(AppStrings.MiscTexts.GetText(741581224)) = importeExtra
                                        nuevaFila(AppGlobals.QueryTexts.GetText(741581068)) = importeTotal
                                    Else
                                        nuevaFila(AppStrings.MiscTexts.GetText(741581081)) = importeEspecial
                                        nuevaFila(AppGlobals.QueryTexts.GetText(741581107)) = importeExtra
                                        nuevaFila(AppGlobals.TitleTexts.GetText(741581168)) = importeTotal
                                    End If
                                Else
                                    nuevaFila(AppGlobals.QueryTexts.GetText(741581106)) = importeEspecial
                                    nuevaFila(AppGlobals.TitleTexts.GetText(741581175)) = importeExtra
                                    nuevaFila(AppGlobals.ErrorTexts.GetText(741580892)) = importeTotal
                                End If
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581286)) = puntosMin
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581308)) = puntosMax
                                ' The catalogue-name column takes the cached scalar for the file
                                ' when present. Otherwise it queries the catalogue when
                                ' nombreCatalogo is empty, or else uses nombreCatalogo.
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581220)) = AppGlobals.QueryTexts.GetText(741581135)
                                If hashNumFicCat.ContainsKey(nFichero.Trim.ToUpper) Then
                                    nuevaFila(AppStrings.SqlTexts.GetText(741581267)) = hashNumFicCat(nFichero.Trim.ToUpper)
                                ElseIf nombreCatalogo.Trim.Length = 0 Then
                                    nombreCatalogo = AppGlobals.MessageTexts.GetText(741581149)
                                    AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
                                    AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.LabelTexts.GetText(741581280)
                                    Dim bocat_Res As Object = AppGlobals.AppData.CurrentCommand.ExecuteScalar
                                    If bocat_Res Is DBNull.Value Then
                                        bocat_Res = AppGlobals.QueryTexts.GetText(741581135)
                                    ElseIf bocat_Res Is Nothing Then
                                        bocat_Res = AppStrings.SqlTexts.GetText(741581131)
                                    End If
                                    nuevaFila(AppStrings.ConfigTexts.GetText(741580871)) = bocat_Res
                                Else
                                    nuevaFila(AppStrings.SqlTexts.GetText(741581267)) = nombreCatalogo
                                End If
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581099)) = ordenDls
                                nuevaFila(AppStrings.MiscTexts.GetText(741581252)) = valorGrupo
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741581110)) = descripAux
                                nuevaFila(AppGlobals.TitleTexts.GetText(741581101)) = textoPosiciones
                                nuevaFila(AppStrings.SqlTexts.GetText(741581105)) = marcaAux
                                nuevaFila(AppGlobals.MessageTexts.GetText(741581117)) = hayElementosLibres
                                nuevaFila(AppGlobals.PromptTexts.GetText(741581174)) = textoPartidaAux.Trim
                                nuevaFila(AppGlobals.CaptionTexts.GetText(741580869)) = codEstructura.Trim
                                nuevaFila(AppGlobals.LabelTexts.GetText(741581285)) = codExcel.Trim
                                dtDesglose.Rows.Add(nuevaFila)
                            End If
                        Else
                            ' When no catalogue file matched, the lower-cased file key is added
                            ' once to aNuevoCat for the final message, and no row is added.
                            Dim cod_Orden As String = String.Empty

                            cod_Orden = nFichero.Trim().ToLower

                            If aNuevoCat.IndexOf(cod_Orden) = -1 Then
                                aNuevoCat.Add(cod_Orden)
                            End If
                        End If

                        ' After each processed row, the catalogue connection is closed and memory
                        ' released. The next row opens or replaces the connection as needed.
                        If AppGlobals.AppData.gg_cnCatalogo IsNot Nothing AndAlso AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Open Then
                            AppGlobals.AppData.gg_cnCatalogo.Close()
                        End If
                        DataLayer.DL_General.liberaMemoria()
                    End If
                End If
            Next

            ' dt_copiaConstruy is an empty clone keyed on the column that holds codExcel, so each
            ' codExcel can appear only once. Importing a second row with the same value throws
            ' ConstraintException and ends the run. Rows.Find on this key is what lets the passes
            ' below replace a row already imported.
            Dim dt_copiaConstruy As DataTable = dtDesglose.Clone
            Dim keys(0) As DataColumn
            keys(0) = dt_copiaConstruy.Columns(AppStrings.MiscTexts.GetText(741581174))
            dt_copiaConstruy.PrimaryKey = keys
            Dim rowCp As DataRow()

            ' The first pass imports the rows of this g_id_presupuesto selected by one filter
            ' entry.
            rowCp = dtDesglose.Select(AppStrings.SqlTexts.GetText(741580870) & CStr(g_id_presupuesto))

            For Each rw As DataRow In rowCp
                ' Before import, one column of each row receives the value of the column written
                ' from codPartida, so the copy carries it in both.
                rw(AppGlobals.ErrorTexts.GetText(741581242)) = rw(AppGlobals.CaptionTexts.GetText(741581178))
                dt_copiaConstruy.ImportRow(rw)
            Next

            ' The second pass handles the rows of another filter. Each is imported, then its child
            ' rows get a value from it and are imported right after it.
            rowCp = dtDesglose.Select(AppGlobals.QueryTexts.GetText(741580876) & CStr(g_id_presupuesto))

            For Each rw As DataRow In rowCp
                rw(AppGlobals.ErrorTexts.GetText(741581242)) = rw(AppGlobals.CaptionTexts.GetText(741581178))
                dt_copiaConstruy.ImportRow(rw)

                ' For one parent, the largest child percentages and the marks of the last accepted
                ' child are gathered here and applied after the child loop.
                Dim maxPorcentaje2 As Double = 0
                Dim maxPorcentaje1 As Double = 0
                Dim maxPorcentaje3 As Double = 0
                Dim hayCambios As Boolean = False
                Dim marcaHijo1 As Boolean = False
                Dim marcaHijo2 As Boolean = False
                Dim marcaHijo3 As Boolean = False

                ' Children are found by the parent's numeric column, converted with CInt, together
                ' with g_id_presupuesto. Each child takes one parent value into its own column
                ' before being checked.
                Dim rowHijos() As DataRow = dtDesglose.Select(AppGlobals.ErrorTexts.GetText(741581299) & CStr(CInt(rw(AppGlobals.CaptionTexts.GetText(741581305)))) & AppGlobals.CaptionTexts.GetText(741581218) & CStr(g_id_presupuesto))
                For Each rowHijo As DataRow In rowHijos
                    rowHijo(AppStrings.SqlTexts.GetText(741581091)) = rw(AppGlobals.QueryTexts.GetText(741581088))
                    ' Only children whose flag column is True are checked against the parent's
                    ' copy.
                    If CBool(rowHijo(AppStrings.ConfigTexts.GetText(741581213))) Then
                        ' Rows.Find looks up the parent's copy by codExcel. When the result is
                        ' Nothing, the child keeps its flag and is simply imported.
                        Dim filaExistente As Object = dt_copiaConstruy.Rows.Find(rw(AppStrings.MiscTexts.GetText(741581174)))
                        If filaExistente IsNot Nothing Then
                            ' The child is accepted only when none of three columns in the
                            ' parent's copy equals 2. The copy is removed, and each of three child
                            ' values times 100, rounded by redondeo, can raise its maximum; a
                            ' child value of 0.15 gives 15. rw is then committed and imported
                            ' again. When a column equals 2, the child's flag is cleared instead.
                            If filaExistente(AppGlobals.MessageTexts.GetText(741581189)) <> 2 And filaExistente(AppStrings.ConfigTexts.GetText(741581238)) <> 2 And filaExistente(AppStrings.ConfigTexts.GetText(741580906)) <> 2 Then
                                dt_copiaConstruy.Rows.Remove(filaExistente)
                                rw.BeginEdit()
                                hayCambios = True
                                ' The marks are overwritten by each accepted child, so only the
                                ' last accepted child's marks reach the parent.
                                marcaHijo1 = CBool(rowHijo(AppGlobals.PromptTexts.GetText(741581264)))
                                marcaHijo2 = CBool(rowHijo(AppGlobals.CaptionTexts.GetText(741581085)))
                                marcaHijo3 = CBool(rowHijo(AppGlobals.LabelTexts.GetText(741581272)))
                                If maxPorcentaje2 < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppGlobals.CaptionTexts.GetText(741581181)))) * 100), -1) Then
                                    maxPorcentaje2 = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppGlobals.QueryTexts.GetText(741581087)))) * 100), -1)
                                End If
                                If maxPorcentaje1 < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppGlobals.MessageTexts.GetText(741581275)))) * 100), -1) Then
                                    maxPorcentaje1 = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppStrings.ConfigTexts.GetText(741581067)))) * 100), -1)
                                End If
                                If maxPorcentaje3 < DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppGlobals.TitleTexts.GetText(741581177)))) * 100), -1) Then
                                    maxPorcentaje3 = DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(rowHijo(AppGlobals.LabelTexts.GetText(741581256)))) * 100), -1)
                                End If
                                ' AcceptChanges ends the edit and commits rw, so the new ImportRow
                                ' copies its current values with an unchanged row state.
                                rw.AcceptChanges()
                                dt_copiaConstruy.ImportRow(rw)
                            Else
                                rowHijo(AppGlobals.MessageTexts.GetText(741581268)) = False
                            End If
                        End If
                    End If
                    ' Every child is imported whatever the checks decided, so children follow
                    ' their parent in the copy.
                    dt_copiaConstruy.ImportRow(rowHijo)
                Next

                ' This applies when the parent has a non-empty value in a column and some maximum
                ' is positive. The parent's copy is then replaced. If a child was accepted, one
                ' column is set to 1 and three columns take that child's marks.
                If rw(AppStrings.MiscTexts.GetText(741581111)) IsNot DBNull.Value AndAlso rw(AppStrings.SqlTexts.GetText(741581090)).ToString.Trim.Length > 0 AndAlso (maxPorcentaje1 > 0 Or maxPorcentaje2 > 0 Or maxPorcentaje3 > 0) Then
                    Dim filaCopia As Object = dt_copiaConstruy.Rows.Find(rw(AppGlobals.TitleTexts.GetText(741581068)))
                    If filaCopia IsNot Nothing Then
                        dt_copiaConstruy.Rows.Remove(filaCopia)
                        rw.BeginEdit()
                        If hayCambios Then
                            rw(AppGlobals.QueryTexts.GetText(741581157)) = 1
                            rw(AppGlobals.ErrorTexts.GetText(741580876)) = marcaHijo1
                            rw(AppGlobals.MessageTexts.GetText(741581068)) = marcaHijo2
                            rw(AppGlobals.PromptTexts.GetText(741581292)) = marcaHijo3
                        End If
                        ' The three maxima are written in the order 1, 2, 3 with separator entries
                        ' between them. Maxima of 15, 0 and 5 give 15, sep, 0, sep, 5.
                        rw(AppGlobals.CaptionTexts.GetText(741581102)) = CStr(maxPorcentaje1) & AppStrings.ConfigTexts.GetText(741580924) & CStr(maxPorcentaje2) & AppStrings.ConfigTexts.GetText(741580924) & CStr(maxPorcentaje3)
                        rw.AcceptChanges()
                        dt_copiaConstruy.ImportRow(rw)
                    End If
                End If
            Next

            ' The main connection is opened if closed, and a non-query is run with
            ' g_id_presupuesto inserted twice into its text. This happens before Agrupar receives
            ' the copy.
            If AppGlobals.AppData.gg_cnLanneRix.State = ConnectionState.Closed Then AppGlobals.AppData.gg_cnLanneRix.Open()
            AppGlobals.AppData.CurrentCommand = AppGlobals.AppData.gg_cnLanneRix.CreateCommand
            AppGlobals.AppData.CurrentCommand.CommandText = AppGlobals.ErrorTexts.GetText(741580815) & CStr(g_id_presupuesto) & AppStrings.MiscTexts.GetText(741580911) & CStr(g_id_presupuesto) & AppGlobals.LabelTexts.GetText(741580898)
            AppGlobals.AppData.CurrentCommand.ExecuteNonQuery()

            ' Two steps of 5 follow the loop's 90, so a normal run ends at 100, and a run with no
            ' source rows ends at 10.
            ProgressIndicator.Value += 5
            ' Agrupar receives the assembled copy together with False.
            Agrupar(dt_copiaConstruy, False)

            ProgressIndicator.Value += 5

            ' The final message lists unmatched files first, then files without tariffs, then the
            ' accumulated error text. When all are empty, no message is shown.
            Dim textoNuevoFichero As String = String.Empty
            Dim cantidadFicherosGestor As Integer = aNuevoCat.Count

            If cantidadFicherosGestor = 1 Then
                ' A single unmatched file is named together with the catalogue folder and ends
                ' with a line feed. Several are introduced by one folder mention, then listed with
                ' a separator entry after each.
                textoNuevoFichero = AppGlobals.CaptionTexts.GetText(741580904) & aNuevoCat(0) & AppStrings.SqlTexts.GetText(741580896) & AppGlobals.AppData.gg_rutaCatalogosLanneRix & ControlChars.Lf
            ElseIf cantidadFicherosGestor > 1 Then
                textoNuevoFichero = AppStrings.MiscTexts.GetText(741580900) & AppGlobals.AppData.gg_rutaCatalogosLanneRix & AppStrings.MiscTexts.GetText(741580898)
                For Each it As String In aNuevoCat
                    textoNuevoFichero = textoNuevoFichero & it & AppGlobals.PromptTexts.GetText(741580919)
                Next
            End If

            Dim cantidadFicherosError As Integer = aNuevoFicCatError.Count
            If cantidadFicherosError = 1 Then
                ' Files that failed tieneTarifas are added the same way: one in a single sentence,
                ' several as a list with a closing entry.
                textoNuevoFichero = textoNuevoFichero & AppGlobals.CaptionTexts.GetText(741580904) & aNuevoFicCatError(0) & AppStrings.SqlTexts.GetText(741580925) & ControlChars.Lf
            ElseIf cantidadFicherosError > 1 Then
                textoNuevoFichero = textoNuevoFichero & AppStrings.MiscTexts.GetText(741580925)
                For Each it As String In aNuevoFicCatError
                    textoNuevoFichero = textoNuevoFichero & it & AppStrings.MiscTexts.GetText(741581243)
                Next
                textoNuevoFichero &= AppGlobals.LabelTexts.GetText(741581162)
            End If

            ' g_texto_error, accumulated over all rows, is appended after a heading entry only
            ' when it holds text.
            If g_texto_error.Trim.Length > 0 Then textoNuevoFichero = textoNuevoFichero & AppGlobals.MessageTexts.GetText(741581237) & g_texto_error
            ' Memory is released, then the progress panel is hidden and the form repainted before
            ' the message call.
            DataLayer.DL_General.liberaMemoria()
            'Cerrar barra progreso y mostrar mensaje
            ContentPanel.Visible = False
            Me.Refresh()

            If textoNuevoFichero.Trim.Length > 0 Then
                ' DL_General.Msg shows the assembled text in its information-box form with only an
                ' OK button.
                DataLayer.DL_General.Msg(AppStrings.SqlTexts.GetText(741580917), AppGlobals.ErrorTexts.GetText(741580829), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgConCajaInfo, textoNuevoFichero, 0, True)
            End If

            ' On success, the shared catalogue connection is closed and disposed only if it is
            ' still open.
            If AppGlobals.AppData.gg_cnCatalogo IsNot Nothing AndAlso AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Open Then
                AppGlobals.AppData.gg_cnCatalogo.Close()
                AppGlobals.AppData.gg_cnCatalogo.Dispose()
            End If

            ' True is returned only after the whole sequence, including grouping and the message,
            ' finishes without an exception.
            crearDesgloses = True
        Catch ex As Exception
            ' Any failure is logged with the failing method's name and the exception text. The
            ' catalogue connection is closed and disposed if open, and False is returned.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetText(741581121) & ex.TargetSite.Name & AppGlobals.PromptTexts.GetText(741581151) & ex.ToString)
            If AppGlobals.AppData.gg_cnCatalogo IsNot Nothing AndAlso AppGlobals.AppData.gg_cnCatalogo.State = ConnectionState.Open Then
                AppGlobals.AppData.gg_cnCatalogo.Close()
                AppGlobals.AppData.gg_cnCatalogo.Dispose()
            End If
            crearDesgloses = False
        End Try
    End Function
#End Region


#End Region

End Class
End Namespace
