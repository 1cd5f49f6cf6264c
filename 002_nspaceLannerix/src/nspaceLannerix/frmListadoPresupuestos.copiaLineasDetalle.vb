' Rebuilds the stored detail lines of one budget detail record from a set of source rows. It first
' deletes the record's existing lines, then walks the rows of the first table in order. For each
' row it reads the columns into locals, using defaults where a column is DBNull, and derives
' change flags from current versus previous prices. It then reads tariff factors for the row's
' reference, extension and catalog, and evaluates a formula through SharedState's script reader
' before inserting a new line. Header and child rows share running totals across iterations, so a
' header must come before its children. The form's progress bar advances once per row, and any
' error ends the copy with a message box.
Imports nspaceLannerix.DataLayer.DL_GestorDocumental
Imports DataLayer
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports App.Text
Imports Lookup

Namespace nspaceLannerix
Partial Public Class frmListadoPresupuestos
    Inherits Form


    ''' <summary>
    ''' p_fila supplies the detail ID and one more column that is handed to aplicaParametros. p_ds
    ''' is optional; when it is omitted, SharedState.gg_dsLineasDetalle is used, and only its first
    ''' table is read. Each source row produces exactly one inserted line with a fresh ID from
    ''' getMaxID. Because the delete happens before the loop, an exception partway through leaves
    ''' the record with the lines inserted so far and no others.
    ''' </summary>
    Public Sub copiaLineasDetalle(ByVal p_fila As DataRow, Optional ByVal p_ds As DataSet = Nothing)

        ' The three parameters are set to zero for every row and are only ever passed to
        ' insertarLineasDetalle as zero.
        Dim v_param2 As Integer
        Dim v_param3 As Integer
        Dim v_param1 As Integer
        ' Many of the initial values below are replaced inside the loop before use. Their starting
        ' values matter only where the loop does not overwrite them.
        Dim v_kAcabados As String = Lexicon.GetString(741581126)
        Dim v_precioCompra As String
        Dim v_unidad As String
        Dim l_extensionArchivo As String = Tables.GetString(741581146)
        Dim v_idLinea As String
        Dim v_motivoNoIvaLinea As String
        Dim v_unidades As String = LookupTables3.GetString(741581135)
        Dim v_codigoModulo As String
        ' The header code is declared outside the loop, so it carries over from one row to the
        ' next. Child rows are matched against it until another header row replaces it.
        Dim v_codigoCabecera As String = Tables.GetString(741581146)
        Dim v_detalleLinea_lin As String
        Dim dsLineasDetalle As DataSet
        Dim v_dtoLineal As Double = 0
        Dim v_formulaCompleta As Boolean = False
        Dim cambioLinea As Boolean = False
        Dim cambioPrecioVenta As Boolean = False
        Dim cambioPrecioCompra As Boolean = False
        Dim cambioPVP As Boolean = False
        Dim l_referenciaArchivo As String = Lookup.LookupTables.GetString(741581125)
        Dim auxID() As String
        Dim v_pvp As String
        Dim v_totalDoorAperture As String = Lookup.LookupTables.GetString(741581125)
        Dim l_formula As String = App.Text.LookupTables.GetString(741581147)
        Dim l_formulaPrefijo As String = DelimiterTable.GetString(741581131)
        Dim l_formulaSufijo As String = LookupTables3.GetString(741581135)
        Dim v_detNumeroPedido As String
        Dim v_idNuevo As Integer
        Dim v_numeroLinea As Integer
        Dim v_encargoDetalle As String = LookupTables2.GetString(741581151)
        ' The header ID keeps the new ID of the most recent header row across iterations. It is
        ' the target of every actualizarLineasDetalle call for the following children.
        Dim v_idCabecera As String = Lookup.LookupTables.GetString(741581125)
        Dim v_codigoPadre As String
        Dim v_detID As Integer
        Dim cambioManual As Boolean = False
        Dim v_importeVenta As Double = 0
        Dim v_suplemento As Double = 0
        Dim v_totalVenta As Double = 0
        Dim v_importePVP As Double = 0
        Dim v_totalPVP As Double = 0
        Dim v_importeTotal As Double = 0
        Dim v_dtoFabricante As Double = 0
        Dim v_recargoMontaje As Double = 0
        Dim v_factorTarifa1 As String = Delimiters.GetString(741581135)
        Dim v_auxTexto2 As String = LookupTables3.GetString(741581135)
        Dim v_auxTexto4 As String = Lexicon.GetString(741581126)
        Dim v_auxTexto1 As String = DelimiterTable.GetString(741581131)
        Dim v_factorTarifa3 As String = App.Text.LookupTables.GetString(741581147)
        Dim v_factorTarifa2 As String = LookupTables2.GetString(741581151)
        Dim v_auxTexto3 As String = SymbolTable.GetString(741581149)
        Dim v_complemento As Double = 0
        Dim v_precioVenta As String
        Dim v_cantidad As String
        Dim v_largoCerrado As String = Delimiters.GetString(741581135)
        Dim v_textoLinea As String
        Dim v_lineaOculta As Boolean = False
        Dim formulaValida As Boolean = False
        Dim v_anchoCerrado As String = Tables.GetString(741581156)
        Dim v_anchoAbierto As String = Lookup.LookupTables.GetString(741581125)
        Dim v_decoProveedorCodigo As String = Delimiters.GetString(741581167)
        Dim v_precioCompraAnt As String
        Dim v_pvpAnt As String
        Dim v_precioVentaAnt As String
        Dim v_imagen As String = Lexicon.GetString(741581126)
        Dim v_imagenAsBytes() As Byte
        Dim v_plus As String = App.Text.LookupTables.GetString(741581147)
        Dim v_alturamm As String = TextTables.GetString(741581166)
        Dim v_largoVierteaguas As String = SymbolTable.GetString(741581149)
        Dim v_importeCompra As Double = 0
        ' The totals below are accumulated across rows. They restart only when a header row is
        ' met, and each matching child adds its own amounts.
        Dim v_totalCompra As Double = 0
        Dim v_alto As Double = 0
        Dim v_ancho As Double = 0
        Dim v_precioTarifa As Double = 0
        Dim v_puntos As Double = 0
        Dim v_totalPuntos As Double = 0
        Dim v_nombreCatalogo As String
        Dim v_codigoLinea_lin As String
        Dim v_articuloCodigo_lin As String
        Dim v_articuloDescripcion_lin As String
        Dim v_observacionLinea_lin As String
        Dim v_detareaOpcion_lin As String
        Dim v_colorID As String
        Dim v_colorNombre As String
        Dim v_acabado As String
        Dim v_IvaNoIncluido_lin As Boolean = False
        Dim v_tipoLinea As Integer
        Dim v_tipoImportes As String
        Dim l_parametrosTarifa As String
        Dim htDAT As Hashtable

        Try

            ' CInt throws on DBNull or non-numeric text. In that case the catch block runs before
            ' anything has been deleted.
            v_detID = CInt(p_fila(SymbolTable.GetString(741581146)))

            dsLineasDetalle = New DataSet

            ' The deletion comes first so that the inserts below, made under the same detail ID,
            ' replace the stored lines instead of adding to them.
            DL_General.borrarLineasDetalle(v_detID)
            ' The shared data set is used only when the caller passes none. An empty first table
            ' means the record simply ends up with no lines.
            If p_ds Is Nothing Then p_ds = SharedState.gg_dsLineasDetalle

            ' Rows are handled in table order. This order decides which header each child's
            ' amounts are added to.
            For Each v_linea As DataRow In p_ds.Tables(0).Rows
                ' The flags and formula texts are reset for each row so that values from the
                ' previous row cannot leak into this one.
                cambioLinea = False
                cambioPrecioVenta = False
                cambioPrecioCompra = False
                cambioPVP = False
                cambioManual = False

                l_formulaPrefijo = SymbolTable.GetString(741581149)
                l_formulaSufijo = Lexicon.GetString(741581126)
                v_factorTarifa1 = Lookup.LookupTables.GetString(741581125)
                v_factorTarifa2 = Tables.GetString(741581146)
                v_factorTarifa3 = TextTables.GetString(741581123)
                v_auxTexto1 = Delimiters.GetString(741581135)
                v_auxTexto2 = LookupTables2.GetString(741581151)
                v_auxTexto3 = App.Text.LookupTables.GetString(741581147)
                v_auxTexto4 = DelimiterTable.GetString(741581131)
                v_formulaCompleta = False

                ' ToString turns a DBNull value into an empty string, so these text fields never
                ' fail on null. CInt on the line number still throws if the value is not numeric.
                v_detNumeroPedido = v_linea(TextTables.GetString(741581154)).ToString
                v_idLinea = v_linea(Lexicon.GetString(741581172)).ToString
                v_numeroLinea = CInt(v_linea(DelimiterTable.GetString(741581182)).ToString)
                v_nombreCatalogo = v_linea(SymbolTable.GetString(741581248)).ToString
                v_codigoLinea_lin = v_linea(App.Text.LookupTables.GetString(741581204)).ToString
                v_articuloCodigo_lin = v_linea(TextTables.GetString(741581183)).ToString
                v_articuloDescripcion_lin = v_linea(Lexicon.GetString(741581655)).ToString
                v_detareaOpcion_lin = v_linea(DelimiterTable.GetString(741581169)).ToString
                v_observacionLinea_lin = v_linea(Delimiters.GetString(741581391)).ToString
                v_detalleLinea_lin = v_linea(Lookup.LookupTables.GetString(741581179)).ToString
                v_textoLinea = v_linea(LookupTables3.GetString(741580990)).ToString

                ' Each price pair follows the same pattern: a default when the column is DBNull,
                ' otherwise the value converted through DL_General.cambioSeparadorDec. This yields
                ' text that is compared as text below.
                If v_linea(LookupTables2.GetString(741581178)) Is DBNull.Value Then
                    v_precioCompra = App.Text.LookupTables.GetString(741581147)
                Else
                    v_precioCompra = DL_General.cambioSeparadorDec(v_linea(SymbolTable.GetString(741581152)))
                End If

                If v_linea(App.Text.LookupTables.GetString(741581172)) Is DBNull.Value Then
                    v_precioVenta = DelimiterTable.GetString(741581131)
                Else
                    v_precioVenta = DL_General.cambioSeparadorDec(v_linea(Lexicon.GetString(741581070)))
                End If

                If v_linea(DelimiterTable.GetString(741581175)) Is DBNull.Value Then
                    v_pvp = LookupTables3.GetString(741581135)
                Else
                    v_pvp = DL_General.cambioSeparadorDec(v_linea(Lookup.LookupTables.GetString(741581070)))
                End If

                If v_linea(LookupTables3.GetString(741581170)) Is DBNull.Value Then
                    v_precioCompraAnt = SymbolTable.GetString(741581149)
                Else
                    v_precioCompraAnt = DL_General.cambioSeparadorDec(v_linea(Tables.GetString(741581410)))
                End If

                If v_linea(SymbolTable.GetString(741581179)) Is DBNull.Value Then
                    v_precioVentaAnt = Lexicon.GetString(741581126)
                Else
                    v_precioVentaAnt = DL_General.cambioSeparadorDec(v_linea(TextTables.GetString(741581068)))
                End If

                If v_linea(Lexicon.GetString(741581065)) Is DBNull.Value Then
                    v_pvpAnt = Lookup.LookupTables.GetString(741581125)
                Else
                    v_pvpAnt = DL_General.cambioSeparadorDec(v_linea(Delimiters.GetString(741581063)))
                End If

                ' Each specific flag comes from a plain string comparison of current against
                ' previous. For example, "10.5" against "10.50" counts as a change even though the
                ' numbers are equal.
                If v_precioVenta <> v_precioVentaAnt Then
                    cambioLinea = True
                    cambioPrecioVenta = True
                Else
                    cambioLinea = False
                    cambioPrecioVenta = False
                End If

                If v_precioCompra <> v_precioCompraAnt Then
                    cambioLinea = True
                    cambioPrecioCompra = True
                Else
                    cambioLinea = False
                    cambioPrecioCompra = False
                End If

                If v_pvp <> v_pvpAnt Then
                    cambioLinea = True
                    cambioPVP = True
                Else
                    cambioLinea = False
                    cambioPVP = False
                End If

                ' CBool throws on DBNull here, and the catch then stops the whole copy.
                cambioManual = CBool(v_linea(Delimiters.GetString(741581061)))
                ' Prefix and suffix from the row replace the per-row reset values. They are used
                ' both to build the formula and to decide how a header's totals restart.
                l_formulaPrefijo = v_linea(Lookup.LookupTables.GetString(741581068)).ToString
                l_formulaSufijo = v_linea(LookupTables3.GetString(741581169)).ToString

                If v_linea(LookupTables2.GetString(741581183)) Is DBNull.Value Then
                    v_unidad = App.Text.LookupTables.GetString(741581133)
                Else
                    v_unidad = CStr(v_linea(SymbolTable.GetString(741581173)))
                End If

                ' CStr on a DBNull parent code throws. The parent code is also converted with CInt
                ' at insert time, so it must hold numeric text.
                v_codigoPadre = CStr(v_linea(App.Text.LookupTables.GetString(741581070)))
                v_param1 = 0
                v_param2 = 0
                v_param3 = 0
                v_codigoModulo = CStr(v_linea(Lookup.LookupTables.GetString(741581174)))
                v_tipoLinea = CInt(v_linea(LookupTables3.GetString(741581165)))
                ' The change flag passed on to aplicaParametros and to the insert is the row's
                ' stored flag, which replaces the result of the price comparisons above.
                cambioLinea = CBool(v_linea(LookupTables2.GetString(741581171)))

                If v_linea(Tables.GetString(741581085)) Is DBNull.Value Then
                    v_acabado = TextTables.GetString(741581123)
                Else
                    v_acabado = CStr(v_linea(App.Text.LookupTables.GetString(741581175)))
                End If

                ' Width, height and the amounts are numeric locals. Non-null values are converted
                ' through cambioSeparadorDec, and null columns fall back to a default.
                If v_linea(TextTables.GetString(741581060)) Is DBNull.Value Then
                    v_importeCompra = Delimiters.GetString(741581167)
                Else
                    v_importeCompra = DL_General.cambioSeparadorDec(v_linea(Tables.GetString(741581083)))
                End If

                If v_linea(Delimiters.GetString(741581086)) Is DBNull.Value Then
                    v_ancho = LookupTables2.GetString(741581166)
                Else
                    v_ancho = DL_General.cambioSeparadorDec(v_linea(TextTables.GetString(741581057)))
                End If

                If v_linea(LookupTables2.GetString(741581070)) Is DBNull.Value Then
                    v_alto = App.Text.LookupTables.GetString(741581133)
                Else
                    v_alto = DL_General.cambioSeparadorDec(v_linea(Delimiters.GetString(741581084)))
                End If

                If v_linea(App.Text.LookupTables.GetString(741581263)) Is DBNull.Value Then
                    v_importeVenta = DelimiterTable.GetString(741581164)
                Else
                    v_importeVenta = DL_General.cambioSeparadorDec(v_linea(LookupTables2.GetString(741581107)))
                End If

                If v_linea(DelimiterTable.GetString(741581075)) Is DBNull.Value Then
                    v_suplemento = LookupTables3.GetString(741581146)
                Else
                    v_suplemento = DL_General.cambioSeparadorDec(v_linea(App.Text.LookupTables.GetString(741581068)))
                End If

                If v_linea(LookupTables3.GetString(741581107)) Is DBNull.Value Then
                    v_complemento = SymbolTable.GetString(741581141)
                Else
                    v_complemento = DL_General.cambioSeparadorDec(v_linea(DelimiterTable.GetString(741581059)))
                End If

                If v_linea(SymbolTable.GetString(741581256)) Is DBNull.Value Then
                    v_importeTotal = Lexicon.GetString(741581137)
                Else
                    v_importeTotal = DL_General.cambioSeparadorDec(v_linea(LookupTables3.GetString(741581068)))
                End If

                If v_linea(Lexicon.GetString(741581062)) Is DBNull.Value Then
                    v_importePVP = Lookup.LookupTables.GetString(741581142)
                Else
                    v_importePVP = DL_General.cambioSeparadorDec(v_linea(SymbolTable.GetString(741581063)))
                End If

                If v_linea(Lookup.LookupTables.GetString(741581087)) Is DBNull.Value Then
                    v_puntos = Tables.GetString(741581156)
                Else
                    v_puntos = DL_General.cambioSeparadorDec(v_linea(Lexicon.GetString(741581057)))
                End If

                ' Plus has three cases: DBNull gives one default, text that is blank after
                ' trimming gives another, and anything else is converted numerically.
                If v_linea(Tables.GetString(741581072)) Is DBNull.Value Then
                    v_plus = TextTables.GetString(741581123)
                ElseIf CStr(v_linea(App.Text.LookupTables.GetString(741581063))).Trim.Length = 0 Then
                    v_plus = Lexicon.GetString(741581126)
                Else
                    v_plus = DL_General.cambioSeparadorDec(v_linea(TextTables.GetString(741581076)))
                End If

                ' Quantity has three cases: DBNull gives a default, a numeric value is rounded
                ' with DL_General.redondeo(…, -1) and then converted, and any other value is kept
                ' as its raw text.
                If v_linea(Lexicon.GetString(741581085)) Is DBNull.Value Then
                    v_cantidad = Lookup.LookupTables.GetString(741581142)
                ElseIf IsNumeric(v_linea(Delimiters.GetString(741581077))) Then
                    v_cantidad = DL_General.cambioSeparadorDec(DL_General.redondeo(CDbl(v_linea(App.Text.LookupTables.GetString(741581058))), -1))
                Else
                    v_cantidad = CStr(v_linea(DelimiterTable.GetString(741581066)))
                End If

                If v_linea(Delimiters.GetString(741581097)) Is DBNull.Value Then
                    v_colorID = LookupTables2.GetString(741581166)
                Else
                    v_colorID = CStr(v_linea(LookupTables3.GetString(741581059)))
                End If

                If v_linea(LookupTables2.GetString(741580909)) Is DBNull.Value Then
                    v_colorNombre = App.Text.LookupTables.GetString(741581133)
                Else
                    v_colorNombre = CStr(v_linea(SymbolTable.GetString(741581290)))
                End If

                If v_linea(App.Text.LookupTables.GetString(741580874)) Is DBNull.Value Then
                    v_dtoLineal = DelimiterTable.GetString(741581164)
                Else
                    v_dtoLineal = DL_General.cambioSeparadorDec(v_linea(LookupTables2.GetString(741581071)))
                End If

                If v_linea(DelimiterTable.GetString(741581096)) Is DBNull.Value Then
                    v_tipoImportes = LookupTables3.GetString(741581135)
                Else
                    v_tipoImportes = CStr(v_linea(Lookup.LookupTables.GetString(741581259)))
                End If

                If v_linea(LookupTables3.GetString(741581271)) Is DBNull.Value Then
                    v_kAcabados = SymbolTable.GetString(741581149)
                Else
                    v_kAcabados = CStr(v_linea(SymbolTable.GetString(741581291)))
                End If

                ' The image bytes stay Nothing when the column is null. Otherwise the value must
                ' already be a byte array, or CType throws.
                If v_linea(TextTables.GetString(741581230)) Is DBNull.Value Then
                    v_imagenAsBytes = Nothing
                Else
                    v_imagenAsBytes = CType(v_linea(LookupTables2.GetString(741581080)), Byte())
                End If

                If v_linea(Tables.GetString(741581303)) Is DBNull.Value Then
                    v_imagen = TextTables.GetString(741581123)
                Else
                    v_imagen = CStr(v_linea(App.Text.LookupTables.GetString(741581060)))
                End If

                If v_linea(TextTables.GetString(741581093)) Is DBNull.Value Then
                    v_totalDoorAperture = Delimiters.GetString(741581135)
                Else
                    v_totalDoorAperture = CStr(v_linea(DelimiterTable.GetString(741581377)))
                End If

                ' Tariff price, manufacturer discount and assembly surcharge default to numeric
                ' zero instead of a looked-up text.
                If v_linea(Delimiters.GetString(741580876)) Is DBNull.Value Then
                    v_precioTarifa = 0
                Else
                    v_precioTarifa = DL_General.cambioSeparadorDec(v_linea(Lexicon.GetString(741581290)))
                End If

                If v_linea(Tables.GetString(741581274)) Is DBNull.Value Then
                    v_dtoFabricante = 0
                Else
                    v_dtoFabricante = DL_General.cambioSeparadorDec(v_linea(LookupTables3.GetString(741581325)))
                End If

                If v_linea(Lexicon.GetString(741581288)) Is DBNull.Value Then
                    v_recargoMontaje = 0
                Else
                    v_recargoMontaje = DL_General.cambioSeparadorDec(v_linea(App.Text.LookupTables.GetString(741580843)))
                End If

                If v_linea(LookupTables3.GetString(741581212)) Is DBNull.Value Then
                    v_anchoAbierto = SymbolTable.GetString(741581149)
                Else
                    v_anchoAbierto = CStr(v_linea(Tables.GetString(741581242)))
                End If

                If v_linea(SymbolTable.GetString(741581099)) Is DBNull.Value Then
                    v_anchoCerrado = Lexicon.GetString(741581126)
                Else
                    v_anchoCerrado = CStr(v_linea(TextTables.GetString(741581083)))
                End If

                If v_linea(Lexicon.GetString(741581058)) Is DBNull.Value Then
                    v_alturamm = Lookup.LookupTables.GetString(741581125)
                Else
                    v_alturamm = CStr(v_linea(Delimiters.GetString(741581219)))
                End If

                If v_linea(Lookup.LookupTables.GetString(741581250)) Is DBNull.Value Then
                    v_largoCerrado = Tables.GetString(741581146)
                Else
                    v_largoCerrado = CStr(v_linea(LookupTables2.GetString(741581088)))
                End If

                If v_linea(Tables.GetString(741581113)) Is DBNull.Value Then
                    v_unidades = TextTables.GetString(741581123)
                Else
                    v_unidades = CStr(v_linea(App.Text.LookupTables.GetString(741581291)))
                End If

                If v_linea(TextTables.GetString(741581207)) Is DBNull.Value Then
                    v_largoVierteaguas = Delimiters.GetString(741581135)
                Else
                    v_largoVierteaguas = CStr(v_linea(DelimiterTable.GetString(741581119)))
                End If

                If v_linea(Delimiters.GetString(741581252)) Is DBNull.Value Then
                    v_decoProveedorCodigo = LookupTables2.GetString(741581151)
                Else
                    v_decoProveedorCodigo = CStr(v_linea(LookupTables3.GetString(741581200)))
                End If

                ' The VAT-not-included flag defaults to False when null, so only an explicit
                ' stored value sets it.
                If v_linea(LookupTables2.GetString(741580903)) Is DBNull.Value Then
                    v_IvaNoIncluido_lin = False
                Else
                    v_IvaNoIncluido_lin = CBool(v_linea(DelimiterTable.GetString(741581110)))
                End If

                If v_linea(Delimiters.GetString(741581242)) Is DBNull.Value Then
                    v_motivoNoIvaLinea = LookupTables2.GetString(741581151)
                Else
                    v_motivoNoIvaLinea = CStr(v_linea(LookupTables3.GetString(741581078)))
                End If

                If v_linea(LookupTables2.GetString(741581485)) Is DBNull.Value Then
                    v_encargoDetalle = App.Text.LookupTables.GetString(741581147)
                Else
                    v_encargoDetalle = CStr(v_linea(SymbolTable.GetString(741582151)))
                End If

                ' The line ID is split on underscores, for example "AB_12" gives "AB" and "12".
                ' Reference and extension are taken from the parts only when there are exactly two
                ' parts. Otherwise they go back to their initial values for this row.
                Dim auxiliarID As String = v_idLinea.Trim
                Dim delimitadores() As Char = {"_"}

                auxID = auxiliarID.Split(delimitadores)
                If auxID.Length = 2 Then
                    l_referenciaArchivo = auxID(0)
                    l_extensionArchivo = auxID(1)
                Else
                    l_referenciaArchivo = Lookup.LookupTables.GetString(741581125)
                    l_extensionArchivo = Tables.GetString(741581146)
                End If

                htDAT = New Hashtable
                ' The new Hashtable is replaced at once by the table that
                ' getValorTarifaFabricanteCatalogo returns. That table is looked up by the
                ' reference and extension split from the line ID plus the catalog name.
                htDAT = DL_General.getValorTarifaFabricanteCatalogo(l_referenciaArchivo, l_extensionArchivo, v_nombreCatalogo)

                ' When the factor text contains the marker, the part before the marker is treated
                ' as a percentage and turned into a multiplier. For example, "12" becomes 12 / 100
                ' + 1 = 1.12 before cambioSeparadorDec converts it. Without the marker the text is
                ' used as it stands.
                v_factorTarifa1 = CStr(htDAT(TextTables.GetString(741581082)))
                If v_factorTarifa1.IndexOf(Lexicon.GetString(741581098)) <> -1 Then
                    v_factorTarifa1 = v_factorTarifa1.Substring(0, v_factorTarifa1.IndexOf(Delimiters.GetString(741581117)))
                    v_factorTarifa1 = v_factorTarifa1 / 100 + 1
                    v_factorTarifa1 = DL_General.cambioSeparadorDec(v_factorTarifa1)
                End If

                ' The second and third factors follow the same percentage-to-multiplier rule as
                ' the first, each under its own key in the returned table.
                v_factorTarifa2 = CStr(htDAT(LookupTables2.GetString(741581058)))
                If v_factorTarifa2.IndexOf(Tables.GetString(741581111)) <> -1 Then
                    v_factorTarifa2 = v_factorTarifa2.Substring(0, v_factorTarifa2.IndexOf(App.Text.LookupTables.GetString(741581100)))
                    v_factorTarifa2 = v_factorTarifa2 / 100 + 1
                    v_factorTarifa2 = DL_General.cambioSeparadorDec(v_factorTarifa2)
                End If

                v_factorTarifa3 = CStr(htDAT(DelimiterTable.GetString(741581192)))
                If v_factorTarifa3.IndexOf(Delimiters.GetString(741581117)) <> -1 Then
                    v_factorTarifa3 = v_factorTarifa3.Substring(0, v_factorTarifa3.IndexOf(LookupTables3.GetString(741581076)))
                    v_factorTarifa3 = v_factorTarifa3 / 100 + 1
                    v_factorTarifa3 = DL_General.cambioSeparadorDec(v_factorTarifa3)
                End If

                ' The three factors are joined between fixed text pieces into one parameter
                ' string. The formula then places that string between the row's prefix and suffix.
                l_parametrosTarifa = App.Text.LookupTables.GetString(741582110) & v_factorTarifa1 & Lookup.LookupTables.GetString(741582188) & v_factorTarifa2 & App.Text.LookupTables.GetString(741582108) & v_factorTarifa3 & Lookup.LookupTables.GetString(741581248)
                l_formula = l_formulaPrefijo & DelimiterTable.GetString(741581215) & l_parametrosTarifa & Tables.GetString(741581237) & l_formulaSufijo

                ' The row's full-formula flag picks mode 1 or mode 0 for LeerCodigoJavaScript. The
                ' returned Boolean decides whether the script results are used.
                v_formulaCompleta = CBool(v_linea(Lookup.LookupTables.GetString(741581090)))
                If v_formulaCompleta Then
                    formulaValida = SharedState.LeerCodigoJavaScript(l_formula, 1)
                Else
                    formulaValida = SharedState.LeerCodigoJavaScript(l_formula, 0)
                End If

                ' Points and plus are replaced only when the formula is valid, otherwise the row's
                ' own values remain. Plus passes through CInt, so 3.6 is stored as "4".
                If formulaValida Then
                    v_puntos = SharedState.GetPuntos()
                    v_plus = CStr(CInt(SharedState.GetPlus()))
                End If

                ' aplicaParametros receives the computed values, the change flags, one column of
                ' the parent record, a fixed text and two True arguments. It is called before the
                ' insert, once per row.
                DL_General.aplicaParametros(v_idLinea, v_nombreCatalogo, v_puntos, v_plus, v_ancho, v_alto, v_importeCompra, v_importeVenta, v_importePVP, cambioLinea, cambioPrecioVenta, cambioPrecioCompra, cambioPVP, cambioManual, v_cantidad, CStr(p_fila(DelimiterTable.GetString(741581084))), CStr(v_dtoLineal), v_unidad, v_tipoImportes, LookupTables2.GetString(741581169), v_suplemento, v_complemento, True, True)

                v_lineaOculta = CBool(v_linea(DelimiterTable.GetString(741581645)))
                ' A new ID is taken for every row before anything is inserted. The same ID serves
                ' as header target, as the key for finishes and as the inserted line's ID.
                v_idNuevo = DL_General.getMaxID(LookupTables3.GetString(741581143), TextTables.GetString(741581155), SharedState.gg_cnLanneRix)
                ' The stored total is points plus supplement. For example, 100 points with a
                ' supplement of 15 gives 115.
                v_importeTotal = v_puntos + v_suplemento

                ' A header line becomes the target for the following children. Its running totals
                ' restart at zero only when it has neither prefix nor suffix. Otherwise they
                ' restart from its own amounts.
                If v_tipoLinea = Delimiters.GetString(741581167) And v_codigoPadre = App.Text.LookupTables.GetString(741581133) Then
                    v_idCabecera = CStr(v_idNuevo)
                    v_codigoCabecera = v_codigoModulo
                    If l_formulaPrefijo.Trim.Length = 0 And l_formulaSufijo.Trim.Length = 0 Then
                        v_totalPuntos = 0
                        v_totalCompra = 0
                        v_totalVenta = 0
                        v_totalPVP = 0
                    Else
                        v_totalPuntos = v_puntos
                        v_totalCompra = v_importeCompra
                        v_totalVenta = v_importeVenta
                        v_totalPVP = v_importePVP
                    End If
                End If

                ' A child adds to the running totals only when its parent code equals the current
                ' header's module code. The header row is updated after every such child, so it
                ' always holds the sum so far. For example, a header with a prefix and 50 points,
                ' followed by children of 20 and 30, is written as 70 and then 100.
                If v_tipoLinea = App.Text.LookupTables.GetString(741581307) And v_codigoPadre = v_codigoCabecera Then
                    v_totalPuntos += v_puntos
                    v_totalCompra += v_importeCompra
                    v_totalVenta += v_importeVenta
                    v_totalPVP += v_importePVP
                    DL_General.actualizarLineasDetalle(CInt(v_idCabecera), CStr(v_totalPuntos), CStr(v_totalCompra), CStr(v_totalVenta), CStr(v_totalPVP))
                End If

                ' For type 1 rows, the finishes are saved under the new ID, and the value returned
                ' replaces the finishes text that is stored with the line below.
                If v_tipoLinea = 1 Then
                    v_kAcabados = DL_General.guardarAcabados(v_idNuevo, v_detID, v_idLinea.Trim, v_codigoLinea_lin, v_acabado, v_colorID, v_colorNombre, v_precioCompra, v_precioVenta, v_pvp, v_precioCompraAnt, v_precioVentaAnt, v_pvpAnt, v_unidades, False)
                End If

                ' The insert writes every field read or derived for this row under the detail ID
                ' and the new ID. Several numeric values are passed as text through CStr.
                DL_General.insertarLineasDetalle(v_detID, v_idNuevo, v_idLinea, v_numeroLinea, v_nombreCatalogo, v_codigoLinea_lin, v_articuloCodigo_lin, v_articuloDescripcion_lin, v_detareaOpcion_lin, v_detalleLinea_lin, v_textoLinea,
                                                 v_precioCompra, v_precioVenta, v_pvp, v_precioCompraAnt, v_precioVentaAnt, v_pvpAnt, v_unidad, CInt(v_codigoPadre), v_param1, v_param2, v_param3, v_codigoModulo, v_tipoLinea,
                                                 cambioLinea, cambioPrecioVenta, cambioPrecioCompra, cambioPVP, cambioManual, v_formulaCompleta, v_lineaOculta, l_formulaPrefijo, l_formulaSufijo, v_acabado,
                                                 CStr(v_importeCompra), CStr(v_importeVenta), CStr(v_suplemento), CStr(v_complemento), CStr(v_importePVP), CStr(v_puntos), v_plus, v_cantidad, v_colorID, v_colorNombre,
                                                 CStr(v_dtoLineal), v_tipoImportes, v_kAcabados, v_imagenAsBytes, v_imagen, v_totalDoorAperture, CStr(v_precioTarifa), CStr(v_dtoFabricante), CStr(v_recargoMontaje),
                                                 CStr(v_ancho), CStr(v_alto), v_anchoAbierto, v_largoCerrado, v_anchoCerrado, v_alturamm, v_unidades, v_largoVierteaguas, v_decoProveedorCodigo, v_IvaNoIncluido_lin,
                                                 v_observacionLinea_lin, False, v_motivoNoIvaLinea, CStr(v_importeTotal), False, v_encargoDetalle)

                ' The bar is advanced only while that stays within Maximum, so rows beyond the
                ' bar's range do not raise an error.
                If (ProgressBar1.Value + 1) <= ProgressBar1.Maximum Then
                    ProgressBar1.Value += 1
                End If
            Next

            Exit Sub

        Catch ex As Exception

            ' The exception is shown in full and not rethrown, so the caller carries on without
            ' knowing that the copy stopped early.
            MsgBox(ex.ToString)

        End Try

    End Sub


End Class
End Namespace
