' Reads and assembles tariff values from OleDb connections held in SharedState: single values by
' code from gg_cnLanneRix, catalogue and entity tariff tables from gg_cnCatalogo, and hashtables
' of values chosen by manufacturer, catalogue and entity code. Connections are not owned here;
' methods open gg_cnLanneRix when it is closed and leave it open, while getTarifaEntidad(String)
' assigns gg_cnCatalogo, which getTarifasCatalogo only reads and answers Nothing while it is
' unset. getTarifaLannerix is the common fallback source: getTarifasCatalogo and
' getValorTarifaFabricanteCatalogo call it to fill values they cannot find elsewhere. Every method
' catches its exceptions and logs them through escribirFicheroLog, and most then return a fixed
' fallback (Nothing, False, True or 1) instead of rethrowing. The file also parses FTP settings
' from a text block with retries, and shows a modal message form.
Imports nspaceLannerix
Imports App.Text
Imports Lookup

Namespace DataLayer
    Partial Public Class DL_General

#Region "Subrutinas"

#Region "Tarifas"

#Region "Lannerix"

        ''' <summary>
        ''' Runs two passes of the same pattern over two tables of p_dataset. Each pass first
        ''' filters rows by entity list element 0 plus p_tarifa.id. When that finds nothing, it
        ''' filters by a list element alone, builds a scalar query from that row's column and the
        ''' tariff id, and writes only if the scalar comes back 0. The first pass falls back on
        ''' element 0 and the second on element 1, so a second-pass miss needs at least two
        ''' elements; a shorter array throws and is logged.
        ''' </summary>
        Private Shared Sub ApplyTariffUpdates(ByVal p_tarifa As strucTarifas, ByVal p_dataset As DataSet, ByVal p_lista_tarifa_entidad() As String)
            Try

                'Guardamos el valor de la tarifa del portal web
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    ' The connection is opened only when closed and is never closed here, so it
                    ' stays open for later callers.
                    SharedState.gg_cnLanneRix.Open()
                End If
                ' One command object serves both passes; each step just replaces CommandText
                ' before executing.
                Dim l_cm As OleDb.OleDbCommand = SharedState.gg_cnLanneRix.CreateCommand
                Dim l_filas() As DataRow = p_dataset.Tables(TextTables.GetString(741580939)).Select(TextTables.GetString(741580936) & p_lista_tarifa_entidad(0) & DelimiterTable.GetString(741580956) & p_tarifa.id)
                'Comprobacion del valor para el el id del lista de la tarifa de entidad
                If l_filas.Length = 0 Then
                    ' Only l_filas(0) is used below, so when several rows match the fallback
                    ' filter the rest are ignored.
                    l_filas = p_dataset.Tables(Lookup.LookupTables.GetString(741580929)).Select(Lookup.LookupTables.GetString(741580958) & p_lista_tarifa_entidad(0) & LookupTables2.GetString(741581257))
                    If l_filas.Length > 0 Then
                        l_cm.CommandText = TextTables.GetString(741580934) & l_filas(0)(DelimiterTable.GetString(741580854)) & Tables.GetString(741581017) & p_tarifa.id
                        ' Any scalar result other than 0 skips the write, so this pass changes
                        ' nothing when the check query already finds a value.
                        If l_cm.ExecuteScalar() = 0 Then
                            l_cm.CommandText = Lookup.LookupTables.GetString(741580954) & l_filas(0)(LookupTables2.GetString(741580851)) & Lexicon.GetString(741581128) & p_tarifa.id & App.Text.LookupTables.GetString(741580975)
                            l_cm.ExecuteNonQuery()
                        End If
                    End If
                End If
                'Comprobacion del valor para el el id del lista de la tarifa de cliente
                l_filas = p_dataset.Tables(LookupTables2.GetString(741581007)).Select(LookupTables2.GetString(741580951) & p_lista_tarifa_entidad(0) & SymbolTable.GetString(741580948) & p_tarifa.id)
                ' Same check as the first pass but on the other table; note the fallback below
                ' uses p_lista_tarifa_entidad(1) rather than element 0.
                If l_filas.Length = 0 Then
                    l_filas = p_dataset.Tables(TextTables.GetString(741580834)).Select(TextTables.GetString(741580947) & p_lista_tarifa_entidad(1) & DelimiterTable.GetString(741581145))
                    If l_filas.Length > 0 Then
                        l_cm.CommandText = LookupTables2.GetString(741580972) & l_filas(0)(SymbolTable.GetString(741581180)) & Delimiters.GetString(741580945) & p_tarifa.id
                        If l_cm.ExecuteScalar() = 0 Then
                            l_cm.CommandText = TextTables.GetString(741580945) & l_filas(0)(DelimiterTable.GetString(741581182)) & Tables.GetString(741581276) & p_tarifa.id & LookupTables3.GetString(741580962)
                            l_cm.ExecuteNonQuery()
                        End If
                    End If
                End If

            Catch ex As Exception
                'Guardamos el error en un fichero log
                escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Delimiters.GetString(741581088) & ex.ToString)
            End Try
        End Sub

        ''' <summary>
        ''' Función que establece la conexión con la web de Lannerix.
        ''' Una vez establecida te devuelve la ruta de la imagen de la canasta
        ''' </summary>
        ''' <param name="p_cad_des"></param>
        ''' <param name="ruta"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function conexionFTP(ByVal p_cad_des As String, ByRef ruta As String) As Boolean
            ' Server, user and password start from fixed lookup defaults and are overwritten only
            ' by matching lines in p_cad_des; ruta is ByRef and keeps the caller's value unless a
            ' matching line appears.
            Dim l_valores() As String
            Dim l_servidor, l_usuario, l_password As String
            Dim l_res As Boolean
            Dim l_i As Integer

            Try

                l_servidor = App.Text.LookupTables.GetString(741581147)
                l_usuario = LookupTables3.GetString(741581135)
                l_password = SymbolTable.GetString(741581149)
                l_res = False
                l_i = 0

                ' Splitting on vbLf alone leaves any trailing vbCr on each line, and that
                ' character becomes part of the parsed value.
                l_valores = p_cad_des.Split(vbLf)
                For i = 0 To l_valores.Length - 1
                    ' Prefixes are tested in ElseIf order, so a line matching an earlier prefix is
                    ' never tested against later ones; when several lines share a prefix, the last
                    ' one wins.
                    If l_valores(i).StartsWith(LookupTables3.GetString(741580965)) Then
                        ' The value is everything after the first separator: with the separator at
                        ' index 6, Substring(7) is taken; if the separator is missing IndexOf
                        ' gives -1, so Substring(0) keeps the whole line.
                        l_servidor = l_valores(i).Substring(l_valores(i).IndexOf(LookupTables3.GetString(741580935)) + 1)
                    ElseIf l_valores(i).StartsWith(Tables.GetString(741580981)) Then
                        l_usuario = l_valores(i).Substring(l_valores(i).IndexOf(Tables.GetString(741581047)) + 1)
                    ElseIf l_valores(i).StartsWith(DelimiterTable.GetString(741580945)) Then
                        l_password = l_valores(i).Substring(l_valores(i).IndexOf(DelimiterTable.GetString(741581270)) + 1)
                    ElseIf l_valores(i).StartsWith(SymbolTable.GetString(741580945)) Then
                        ruta = l_valores(i).Substring(l_valores(i).IndexOf(Tables.GetString(741581047)) + 1)
                        ' The parsed path is also kept in the shared m_ruta, so it outlives this
                        ' call and is shared with other code using that field.
                        m_ruta = ruta
                    End If
                Next
                'Intentamos conectar 3 veces
                l_i = 0
                ' Do...Loop Until always makes at least one attempt and stops at the first success
                ' or after the third try; the activity flag is re-read on every attempt.
                Do
                    l_res = SharedState.ConectarFtp(l_servidor, l_usuario, l_password, Not SharedState.gg_conexion_activa_ftp, 0, 0, 0, 0)
                    l_i += 1
                Loop Until l_i = 3 Or l_res = True
                ' After three failures ruta may already have been updated from p_cad_des even
                ' though False is returned.
                If l_res = False Then
                    escribirFicheroLog(TextTables.GetString(741580975))
                    Return False
                End If

                Return True

            Catch ex As Exception

                'Escribimos el error en fichero log
                escribirFicheroLog(Lookup.LookupTables.GetString(741580966) & ex.ToString)

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Looks up one tariff by code on gg_cnLanneRix and returns its id and value. A missing
        ''' code and an exception return two different fixed id/value pairs, so callers can tell
        ''' them apart.
        ''' </summary>
        Public Shared Function getTarifaLannerix(ByVal codigo As String) As strucTarifas

            Dim l_res As OleDb.OleDbDataReader = Nothing
            Dim l_valores As strucTarifas

            Try

                ' Single quotes are doubled before concatenation, e.g. O'Neil becomes O''Neil, so
                ' the code stays one literal in the query; the command is stored in
                ' SharedState.CurrentCommand and replaces whatever it held.
                SharedState.CurrentCommand = New OleDb.OleDbCommand(SymbolTable.GetString(741580972) & Replace(codigo, "'", "''") & DelimiterTable.GetString(741581145), SharedState.gg_cnLanneRix)
                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    SharedState.gg_cnLanneRix.Open()
                End If
                ' SingleRow asks the provider for at most one row; only the first row matters here
                ' anyway.
                l_res = SharedState.CurrentCommand.ExecuteReader(CommandBehavior.SingleRow)
                ' The Boolean from Read is ignored; HasRows decides the branch, and when it is
                ' True the Read above has already positioned the reader on the first row.
                l_res.Read()
                If l_res.HasRows Then
                    ' Field values are assigned through late binding, so a column type that does
                    ' not convert to the structure field throws and lands in the catch.
                    l_valores.id = l_res(Lookup.LookupTables.GetString(741581159))
                    l_valores.valor = l_res(Lexicon.GetString(741580970))
                    l_res.Close()
                Else
                    l_res.Close()
                    l_valores.id = Lexicon.GetString(741581126)
                    l_valores.valor = App.Text.LookupTables.GetString(741581147)
                End If
                Return l_valores

            Catch ex As Exception

                'Guardamos el error en un fichero log
                escribirFicheroLog(SymbolTable.GetString(741581121) & ex.TargetSite.Name & DelimiterTable.GetString(741581287) & ex.ToString)
                ' The reader may be Nothing if the exception happened before ExecuteReader, or
                ' already closed if it happened after a branch closed it; both cases are checked
                ' before Close.
                If l_res IsNot Nothing AndAlso Not l_res.IsClosed Then
                    l_res.Close()
                End If

                l_valores.id = App.Text.LookupTables.GetString(741581147)
                l_valores.valor = Tables.GetString(741581146)
                Return l_valores

            End Try
        End Function

#End Region

#Region "Tarifas Catalogo"

        ''' <summary>
        ''' Función que me devuelve el listado de los valores de las tarifas segun el fabricante y el catalogo suyo
        ''' </summary>
        ''' <param name="p_catalogo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getTarifasCatalogo(ByVal p_catalogo As String) As DataTable
            ' Builds a new three-column table with one row per name in
            ' SharedState.gg_nombre_tarifas. Each row gets its position as a number, the name, and
            ' a value taken from the first matching catalogue row, or from getTarifaLannerix when
            ' no row matches. It needs gg_cnCatalogo already set and at least one catalogue row;
            ' otherwise it returns Nothing.
            Try

                Dim l_da As OleDb.OleDbDataAdapter
                Dim l_ds, l_dsLannerix As DataSet
                Dim l_dt As DataTable
                Dim l_dr_lannerix As DataRow
                Dim l_dr As DataRow
                Dim l_encontrado As Boolean

                l_dsLannerix = New DataSet
                l_ds = New DataSet
                ' gg_cnCatalogo is not created here; getTarifaEntidad(String) is the method in
                ' this file that assigns it.
                If SharedState.gg_cnCatalogo IsNot Nothing Then

                    l_da = New OleDb.OleDbDataAdapter(LookupTables3.GetString(741580963), SharedState.gg_cnCatalogo)
                    l_da.Fill(l_ds, Tables.GetString(741581019))

                    If l_ds.Tables(TextTables.GetString(741580834)).Rows.Count > 0 Then
                        l_dt = New DataTable(Lookup.LookupTables.GetString(741580955))
                        l_dt.Columns.Add(New DataColumn(LookupTables3.GetString(741581085)))
                        l_dt.Columns.Add(New DataColumn(Delimiters.GetString(741580834)))
                        l_dt.Columns.Add(New DataColumn(Lexicon.GetString(741580971)))
                        ' The new table is added to a fresh dataset and returned from it, so each
                        ' call yields an independent table.
                        l_dsLannerix.Tables.Add(l_dt)
                        ' An empty gg_nombre_tarifas produces the table with its columns and no
                        ' rows, not Nothing.
                        For i As Integer = 0 To SharedState.gg_nombre_tarifas.Length - 1
                            l_encontrado = False
                            l_dr_lannerix = l_dsLannerix.Tables(LookupTables3.GetString(741580859)).NewRow
                            ' Numbering starts at 1, so the third name (i = 2) is stored with 3.
                            l_dr_lannerix(LookupTables2.GetString(741581085)) = i + 1
                            l_dr_lannerix(LookupTables3.GetString(741580818)) = SharedState.gg_nombre_tarifas(i)

                            For Each l_dr In l_ds.Tables(Lexicon.GetString(741580946)).Rows
                                ' Two match rules: one specific tariff name matches a row by a
                                ' separate column value, and every other name matches a row whose
                                ' name column equals it. Exit For keeps the first match, so row
                                ' order in the catalogue decides ties.
                                If SharedState.gg_nombre_tarifas(i) = DelimiterTable.GetString(741580975) And l_dr(Lexicon.GetString(741580843)) = Lexicon.GetString(741580846) Then
                                    l_dr_lannerix(LookupTables2.GetString(741580970)) = l_dr(App.Text.LookupTables.GetString(741580970))
                                    l_encontrado = True
                                    Exit For
                                ElseIf SharedState.gg_nombre_tarifas(i) = l_dr(Lookup.LookupTables.GetString(741580842)) Then
                                    l_dr_lannerix(Lookup.LookupTables.GetString(741580965)) = l_dr(Tables.GetString(741581070))
                                    l_encontrado = True
                                    Exit For
                                End If
                            Next
                            ' Names with no catalogue row still get a row, with a value taken from
                            ' getTarifaLannerix, so the table always has every tariff name.
                            If l_encontrado = False Then
                                'añadimos el valor de la tarifa de la tienda que tengamos configurada como principal
                                l_dr_lannerix(TextTables.GetString(741580973)) = getTarifaLannerix(SharedState.gg_nombre_tarifas(i)).valor
                            End If
                            ' The row is added only after its value is filled, so every row
                            ' reaches the table with a value set.
                            l_dsLannerix.Tables(DelimiterTable.GetString(741580949)).Rows.Add(l_dr_lannerix)
                        Next
                        Return l_dsLannerix.Tables(App.Text.LookupTables.GetString(741580931))
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ' An exception is logged and yields Nothing, the same result as an empty
                ' table or a missing connection.
                escribirFicheroLog(ex.ToString)
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Función que me devuelve el codigo y valor de una tarifa en concreto
        ''' </summary>
        ''' <param name="p_tabla"></param>
        ''' <param name="p_codigo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getTarifaCatalogo(ByVal p_tabla As DataTable, ByVal p_codigo As String) As Object
            ' Returns a boxed strucTarifas built from the first row whose filter matches p_codigo,
            ' or Nothing when none matches. Callers must test for Nothing before casting. Passing
            ' Nothing as p_tabla, as getTarifasCatalogo can return, makes Select throw; the catch
            ' logs it and also returns Nothing.
            Try
                Dim l_tarifa As strucTarifas
                Dim l_filas() As DataRow

                ' p_codigo is concatenated straight into the DataTable filter expression without
                ' any quote doubling.
                l_filas = p_tabla.Select(LookupTables3.GetString(741580933) & p_codigo & App.Text.LookupTables.GetString(741581101))
                If l_filas.Length > 0 Then
                    l_tarifa.id = l_filas(0)(DelimiterTable.GetString(741581154))
                    l_tarifa.valor = l_filas(0)(Tables.GetString(741581070))
                Else
                    Return Nothing
                End If
                Return l_tarifa

            Catch ex As Exception

                'Guardamos el error en un fichero log
                escribirFicheroLog(LookupTables3.GetString(741581151) & ex.TargetSite.Name & App.Text.LookupTables.GetString(741581131) & ex.ToString)

                Return Nothing
            End Try

        End Function

#End Region

#Region "Tarifas Entidad"

        ''' <summary>
        ''' Función que me devuelve el listado de los valores de las tarifas segun el fabricante y una entidad
        ''' </summary>
        ''' <param name="p_catalogo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getTarifaEntidad(ByVal p_catalogo As String) As DataTable
            ' Each call replaces SharedState.gg_cnCatalogo with a new Conexion for p_catalogo,
            ' which later calls to getTarifasCatalogo then read. A query with no rows returns
            ' Nothing, the same as a failed connection or an exception.
            Try

                Dim l_da As OleDb.OleDbDataAdapter
                Dim l_ds As DataSet

                l_ds = New DataSet

                SharedState.gg_cnCatalogo = Conexion(p_catalogo, False)
                If SharedState.gg_cnCatalogo IsNot Nothing Then

                    l_da = New OleDb.OleDbDataAdapter(TextTables.GetString(741580972), SharedState.gg_cnCatalogo)
                    l_da.Fill(l_ds, DelimiterTable.GetString(741580974))

                    If l_ds.Tables(LookupTables3.GetString(741580961)).Rows.Count > 0 Then
                        ' The returned table still belongs to the local dataset l_ds; callers
                        ' receive that instance, not a copy.
                        Return l_ds.Tables(LookupTables2.GetString(741580971))
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If

            Catch ex As Exception

                escribirFicheroLog(ex.ToString)
                Return Nothing

            End Try
        End Function

        ''' <summary>
        ''' Función que me devuelve el codigo y valor de una tarifa de una entidad en concreto
        ''' </summary>
        ''' <param name="p_tabla"></param>
        ''' <param name="p_codigo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getTarifaEntidad(ByVal p_tabla As DataTable, ByVal p_codigo As String, ByVal p_codigo_entidad As String, ByVal p_tipo_entidad As String) As Object
            ' Filters p_tabla by code, entity code and entity type together and returns the first
            ' match as a boxed strucTarifas, or Nothing. Like the single-code overload, the three
            ' values go unescaped into the filter expression.
            Try
                Dim l_tarifa As strucTarifas
                Dim l_filas() As DataRow

                l_filas = p_tabla.Select(DelimiterTable.GetString(741580817) & p_codigo & SymbolTable.GetString(741580973) & p_codigo_entidad & Lookup.LookupTables.GetString(741580964) & p_tipo_entidad)
                If l_filas.Length > 0 Then
                    l_tarifa.id = l_filas(0)(App.Text.LookupTables.GetString(741580973))
                    l_tarifa.valor = l_filas(0)(Lookup.LookupTables.GetString(741580965))
                Else
                    Return Nothing
                End If
                Return l_tarifa

            Catch ex As Exception

                'Guardamos el error en un fichero log
                escribirFicheroLog(DelimiterTable.GetString(741581150) & ex.TargetSite.Name & LookupTables2.GetString(741581155) & ex.ToString)

                Return Nothing
            End Try

        End Function

#End Region

        ''' <summary>
        ''' Función que retorna el valor de la tarifa indicada para el catalogo y fabricante indicado
        ''' </summary>
        ''' <param name="p_fabricante"></param>
        ''' <param name="p_catalogo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getValorTarifaFabricanteCatalogo(ByVal p_fabricante As String, ByVal p_catalogo As String, ByVal p_codigo_entidad As String) As Hashtable
            ' Returns a Hashtable of tariff values chosen by the most specific source that has
            ' rows. It tries catalogue plus entity code first, then manufacturer plus catalogue,
            ' then manufacturer alone. A hit at any level returns only that query's rows. The
            ' eleven defaults from getTarifaLannerix are returned only when inputs are blank, all
            ' three queries are empty, or an exception occurs.
            Dim l_pvpsLannerix As strucTarifas
            Dim l_ivasLannerix As strucTarifas
            Dim l_porcentajesLannerix As strucTarifas
            Dim l_preciosPartesLannerix As strucTarifas
            Dim l_plazosEntregaLannerix As strucTarifas
            Dim l_convertirUnidComprasLannerix As strucTarifas
            Dim l_nombreTarifaLannerix As strucTarifas
            Dim l_nombreTarifaCatalogoLannerix As strucTarifas
            Dim l_porcentajesCatalogoLannerix As strucTarifas
            Dim l_descuentosLannerix As strucTarifas
            Dim l_flotantesLannerix As strucTarifas
            Dim l_respuesta As Hashtable = Nothing
            Dim l_ds As DataSet = Nothing
            Try

                l_respuesta = New Hashtable
                ' Eleven separate getTarifaLannerix calls, each a database round trip, run before
                ' any input is checked, so even the blank-input path pays for all of them.
                l_ivasLannerix = getTarifaLannerix(Delimiters.GetString(741580966))
                l_pvpsLannerix = getTarifaLannerix(Lexicon.GetString(741580955))
                l_flotantesLannerix = getTarifaLannerix(App.Text.LookupTables.GetString(741581299))
                l_preciosPartesLannerix = getTarifaLannerix(Tables.GetString(741581646))
                l_plazosEntregaLannerix = getTarifaLannerix(LookupTables3.GetString(741581259))
                l_convertirUnidComprasLannerix = getTarifaLannerix(Delimiters.GetString(741581133))
                l_porcentajesLannerix = getTarifaLannerix(DelimiterTable.GetString(741581192))
                l_nombreTarifaLannerix = getTarifaLannerix(TextTables.GetString(741580970))
                l_nombreTarifaCatalogoLannerix = getTarifaLannerix(SymbolTable.GetString(741580968))
                l_porcentajesCatalogoLannerix = getTarifaLannerix(LookupTables2.GetString(741580836))
                l_descuentosLannerix = getTarifaLannerix(Lookup.LookupTables.GetString(741580975))

                ' Hashtable.Add throws ArgumentException on a duplicate key; the catch then
                ' returns l_respuesta holding only the entries added so far.
                l_respuesta.Add(Lexicon.GetString(741580968), l_ivasLannerix.valor)
                l_respuesta.Add(DelimiterTable.GetString(741580970), l_pvpsLannerix.valor)
                l_respuesta.Add(Delimiters.GetString(741580931), l_flotantesLannerix.valor)
                l_respuesta.Add(Lookup.LookupTables.GetString(741580962), l_preciosPartesLannerix.valor)
                l_respuesta.Add(LookupTables3.GetString(741581259), l_plazosEntregaLannerix.valor)
                l_respuesta.Add(LookupTables2.GetString(741581058), l_convertirUnidComprasLannerix.valor)
                l_respuesta.Add(Tables.GetString(741580873), l_porcentajesLannerix.valor)
                l_respuesta.Add(SymbolTable.GetString(741580966), l_nombreTarifaLannerix.valor)
                l_respuesta.Add(App.Text.LookupTables.GetString(741581132), l_nombreTarifaCatalogoLannerix.valor)
                l_respuesta.Add(TextTables.GetString(741580968), l_porcentajesCatalogoLannerix.valor)
                l_respuesta.Add(Lexicon.GetString(741580969), l_descuentosLannerix.valor)


                ' Or evaluates both sides, so a Nothing p_fabricante or p_catalogo throws here and
                ' the catch returns the filled defaults.
                If p_fabricante.Trim.Length = 0 Or p_catalogo.Trim.Length = 0 Then
                    Return l_respuesta
                Else

                    l_ds = New DataSet

                    ' The adapter is stored in SharedState.gg_ad and replaced by each later query;
                    ' quotes in the catalogue and entity code are doubled before concatenation.
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter(SymbolTable.GetString(741580967) & Replace(p_catalogo, "'", "''") & Lookup.LookupTables.GetString(741580963) & Replace(p_codigo_entidad, "'", "''") & TextTables.GetString(741581089), SharedState.gg_cnLanneRix)
                    SharedState.gg_ad.Fill(l_ds, LookupTables2.GetString(741580967))

                    If l_ds.Tables(App.Text.LookupTables.GetString(741580968)).Rows.Count > 0 Then
                        Dim l_hash As Hashtable = New Hashtable
                        For Each l_dr As DataRow In l_ds.Tables(TextTables.GetString(741580966)).Rows
                            ' Keys are stored as the row value and not case-normalised; each value
                            ' has one substring replaced before storing, and a duplicate key
                            ' throws into the catch.
                            l_hash.Add(l_dr(SymbolTable.GetString(741580844)), CStr(l_dr(Lexicon.GetString(741580971))).Replace(LookupTables2.GetString(741580873), Lexicon.GetString(741581126)))
                        Next
                        Return l_hash

                    Else
                        ' Filled into the same l_ds as the first query, so earlier tables stay in
                        ' the dataset alongside this one.
                        SharedState.gg_ad = New OleDb.OleDbDataAdapter(Lookup.LookupTables.GetString(741580960) & Replace(p_fabricante, "'", "''") & TextTables.GetString(741580967) & Replace(p_catalogo, "'", "''") & LookupTables2.GetString(741580995), SharedState.gg_cnLanneRix)
                        SharedState.gg_ad.Fill(l_ds, DelimiterTable.GetString(741580968))

                        'recorremos las claves de cliente y obtenemos el valor del iva de cada una
                        If l_ds.Tables(LookupTables3.GetString(741580986)).Rows.Count > 0 Then
                            Dim l_hash As Hashtable = New Hashtable
                            For Each dr As DataRow In l_ds.Tables(LookupTables2.GetString(741580965)).Rows
                                ' Keys are upper-cased here only, so lookups into this map must
                                ' use upper-case keys; two rows differing only in case collide and
                                ' throw.
                                l_hash.Add(CStr(dr(Lookup.LookupTables.GetString(741580842))).ToUpper, CStr(dr(DelimiterTable.GetString(741581153))).Replace(Tables.GetString(741580887), DelimiterTable.GetString(741581131)))
                            Next
                            Return l_hash

                        Else
                            ' Last fallback by manufacturer alone; unlike the other two levels,
                            ' values are stored as raw field objects, not converted strings.
                            SharedState.gg_ad = New OleDb.OleDbDataAdapter(LookupTables2.GetString(741580963) & Replace(p_fabricante, "'", "''") & TextTables.GetString(741581089), SharedState.gg_cnLanneRix)
                            SharedState.gg_ad.Fill(l_ds, App.Text.LookupTables.GetString(741580965))
                            'recorremos las claves de cliente y obtenemos el valor del iva de cada una
                            If l_ds.Tables(DelimiterTable.GetString(741580969)).Rows.Count > 0 Then
                                Dim l_hash As Hashtable = New Hashtable
                                For Each l_dr As DataRow In l_ds.Tables(Delimiters.GetString(741580960)).Rows
                                    l_hash.Add(l_dr(Lexicon.GetString(741580843)), l_dr(Lookup.LookupTables.GetString(741580965)))
                                Next
                                Return l_hash
                            Else
                                Return l_respuesta
                            End If
                        End If

                    End If

                End If


            Catch ex As Exception

                'Guardamos el error en un fichero log
                escribirFicheroLog(Delimiters.GetString(741581151) & ex.TargetSite.Name & LookupTables2.GetString(741581155) & ex.ToString)

                Return l_respuesta

            End Try
        End Function

        ''' <summary>
        ''' Función que retorna el valor de la tarifa indicada para el catalogo y fabricante indicado
        ''' </summary>
        ''' <param name="p_fabricante"></param>
        ''' <param name="p_catalogo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getValorTarifa(ByVal p_fabricante As String, ByVal p_catalogo As String) As Object
            ' Returns one scalar for manufacturer, catalogue and the current
            ' SharedState.gg_tarifa. No row, a DBNull value and any exception all yield 1, which
            ' callers cannot tell apart from a stored 1.
            Dim l_cm As OleDb.OleDbCommand
            Dim l_valor As Object
            Try

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                l_cm = SharedState.gg_cnLanneRix.CreateCommand
                ' gg_tarifa is read at call time, so changing it changes which value later calls
                ' return.
                l_cm.CommandText = LookupTables2.GetString(741580968) & Replace(p_fabricante, "'", "''") & DelimiterTable.GetString(741580972) & Replace(p_catalogo, "'", "''") & SymbolTable.GetString(741580971) & CStr(SharedState.gg_tarifa) & LookupTables3.GetString(741581298)
                l_valor = l_cm.ExecuteScalar
                If l_valor Is Nothing Then
                    Return 1
                ElseIf l_valor Is System.DBNull.Value Then
                    Return 1
                Else
                    Return l_valor
                End If

            Catch ex As Exception

                escribirFicheroLog(ex.ToString)
                Return 1

            End Try

        End Function

        ''' <summary>
        ''' Función que comprueba si existen pedidos para el presupuesto indicado, sino existe ninguno
        ''' se asume valor True
        ''' </summary>
        ''' <param name="p_id_presupuesto"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function existenPedidos(ByVal p_id_presupuesto As Integer) As Boolean
            ' Returns False only when the scalar is numerically 0, e.g. 0 gives False and 3 gives
            ' True. DBNull, Nothing, a blank string and any exception all give True.
            Try

                Dim l_obj As Object

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then SharedState.gg_cnLanneRix.Open()
                ' p_id_presupuesto is an Integer, so concatenating it cannot introduce quotes into
                ' the query.
                SharedState.CurrentCommand = New OleDb.OleDbCommand(SymbolTable.GetString(741580969) & p_id_presupuesto, SharedState.gg_cnLanneRix)
                l_obj = SharedState.CurrentCommand.ExecuteScalar
                ' DBNull is tested before the CStr call below, because CStr of DBNull.Value throws
                ' an InvalidCastException.
                If l_obj Is DBNull.Value Then
                    Return True
                ElseIf l_obj Is Nothing Then
                    Return True
                ElseIf CStr(l_obj).Trim.Length = 0 Then
                    Return True
                Else
                    ' Late-bound comparison against 0 converts the scalar numerically, so a
                    ' provider returning "0" or a decimal 0 also gives False.
                    If l_obj = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                End If

            Catch ex As Exception
                'Guardamos el error en un fichero log
                escribirFicheroLog(App.Text.LookupTables.GetString(741581127) & ex.TargetSite.Name & Delimiters.GetString(741581088) & ex.ToString)

                'Pon a True la respuesta para no dar posibilidad de cambiar los baremos de las tarifas asociadas a las tiendas
                Return True

            End Try
        End Function

#End Region

        ''' <summary>
        ''' Función que muestra un mensaje con formato en pantalla
        ''' </summary>
        ''' <param name="p_texto"></param>
        ''' <remarks></remarks>
        Public Overloads Shared Function Msg(ByVal p_texto As String, ByVal p_titulo As String, ByVal p_boton As botones, ByVal p_icono As iconos, Optional ByVal p_cajaTexto As tipoMsg = tipoMsg.msgGeneral, Optional ByVal p_textoInfo As String = "", Optional ByVal p_altoForm As Integer = 0, Optional ByVal traducir As Boolean = True) As Mensaje.respuesta
            ' Shows a modal Mensaje only when p_texto is non-blank and returns the form's
            ' g_respuesta. Finally disposes the form after the Return value has been read. When
            ' p_texto is blank or Nothing, no form exists, so the following access throws; the
            ' catch logs it and the function returns the default value of Mensaje.respuesta.
            Dim l_msg As Mensaje = Nothing
            Try

                If p_texto.Trim.Length > 0 Then

                    l_msg = New Mensaje(p_titulo, p_texto, p_boton, p_icono, p_cajaTexto, p_textoInfo, p_altoForm, traducir)
                    ' ShowDialog blocks until the form closes, so g_respuesta is read only after
                    ' the user has answered.
                    l_msg.ShowDialog()

                End If

                Return l_msg.g_respuesta

            Catch ex As Exception
                'Guardamos el error en un fichero log
                escribirFicheroLog(Delimiters.GetString(741581151) & ex.TargetSite.Name & Tables.GetString(741581186) & ex.ToString)

            Finally
                ' Return evaluates g_respuesta before Finally runs, so disposing here does not
                ' lose the answer.
                If l_msg IsNot Nothing Then
                    l_msg.Dispose()
                End If
            End Try

        End Function

#End Region

    End Class
End Namespace
