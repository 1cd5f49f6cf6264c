' Builds and runs a single parameterised INSERT that stores one detail line of a budget in the
' LineasDetalle table through the shared OleDb connection gg_cnLanneRix. The method turns its
' string arguments into typed OleDb parameters, sending blank dimensions, a blank unit and a
' missing photo as database NULL. OleDb ignores parameter names and binds values by position, so
' the order of the Add calls is what decides which column each value lands in. The command is kept
' in the class-level CurrentCommand and the connection is opened on demand and left open for later
' calls.
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports ICSharpCode.SharpZipLib.Zip
Imports App.Text

Namespace DataLayer
Partial Public Class DL_General

#Region "deco"

#Region "insert"

    ''' <summary>
    ''' Inserts one row into LineasDetalle on gg_cnLanneRix. Nothing is returned and no exception
    ''' reaches the caller: a failure is only written to the log, so the caller cannot tell whether
    ''' the row was stored.
    ''' </summary>
    Public Shared Sub insertarLineasDetalle(ByVal id_presupuesto As Integer, ByVal id As Integer, ByVal catalogo As String, _
                           ByVal id_catalogo As Integer, ByVal ref As String, ByVal refDBF As String, ByVal res As String, ByVal res_especial As String, ByVal res_parametrico As String, _
                           ByVal des As String, ByVal obs As String, ByVal alto As String, ByVal largo As String, ByVal fondo As String, ByVal origalto As String, ByVal origlargo As String, ByVal origfondo As String, ByVal cantidad As String, _
                           ByVal id_padre As Integer, ByVal aca_pri As Integer, _
                           ByVal aca_asp As Integer, ByVal aca_comb As Integer, ByVal decoentity As String, _
                           ByVal tipo As Integer, ByVal especial As Boolean, ByVal especial_ancho As Boolean, ByVal especial_alto As Boolean, ByVal especial_fondo As Boolean, ByVal ignora_incremento_especial As Boolean, ByVal es_decodata As Boolean, ByVal oculto As Boolean, ByVal funcion_aux As String, ByVal funcion_calcula As String, _
                           ByVal style As String, ByVal precio As String, ByVal importe As String, ByVal importe_especial As String, ByVal incremento_especial_moneda As String, ByVal importe_neto As String, ByVal punto As String, ByVal plus As String, _
                           ByVal medicion As String, ByVal sim_x As String, ByVal sim_z As String, ByVal dto As String, ByVal unidad As String, _
                           ByVal acabados As String, ByVal photo As Byte(), ByVal parametros As String, _
                           ByVal formula_medicion As String, ByVal precioGrupo As String, ByVal importeGrupo As String, ByVal importeNetoGrupo As String, ByVal precio_minimo As String, ByVal precio_maximo As String, ByVal orden_global As String, ByVal nombre_catalogo As String, ByVal orden_dls As String, ByVal posicion As String, ByVal cortes As String, ByVal posiciones As String, ByVal ordenacion_lineas As String, ByVal tieneRPL As Boolean, ByVal res_original As String, ByVal no_actualizar As Boolean, ByVal compo As String, ByVal importe_punto As String, ByVal nuevo_elem_grupo As Boolean, ByVal id_entidades_deco As String)
        ' Everything from here on is inside one Try, so any error ends the insert with no row
        ' written and only a log entry. That includes a Nothing string reaching .Trim, a
        ' non-numeric decoentity, a failed Open, or a database error.
        Try
            ' A new command is created on every call and stored in the shared CurrentCommand,
            ' replacing any earlier one. After the call, that field still refers to this INSERT
            ' and its parameters.
            CurrentCommand = gg_cnLanneRix.CreateCommand
            ' OleDb matches parameters to the "?"-style slots by position, not by the @names. This
            ' first Add therefore fills the first column in the INSERT list, and each later Add
            ' must stay in the same order as the VALUES placeholders below.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@id_presupuesto", OleDbType.Integer)).Value = id
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@catalogo", OleDbType.VarChar)).Value = catalogo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@id_catalogo", OleDbType.Integer)).Value = id_catalogo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@ref", OleDbType.VarChar)).Value = ref
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@refDBF", OleDbType.VarChar)).Value = refDBF
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@res", OleDbType.VarChar)).Value = res
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@res_especial", OleDbType.VarChar)).Value = res_especial
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@res_parametrico", OleDbType.VarChar)).Value = res_parametrico
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@des", OleDbType.VarChar)).Value = des
            ' LongVarChar is used for obs and later for acabados so that text longer than a normal
            ' VarChar can be bound.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@obs", OleDbType.LongVarChar)).Value = obs
            ' A dimension that is empty or only whitespace, such as "  ", has Trim length 0 and is
            ' stored as NULL rather than zero. Any other text is first passed through
            ' cambioSeparadorDec before being bound as a Double.
            If alto.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@alto", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@alto", OleDbType.Double)).Value = cambioSeparadorDec(alto)
            End If
            ' Same blank-to-NULL rule as for alto. Every dimension needs its own branch because
            ' each one adds exactly one parameter, which keeps the positional count intact.
            If largo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@largo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@largo", OleDbType.Double)).Value = cambioSeparadorDec(largo)
            End If
            If fondo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@fondo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@fondo", OleDbType.Double)).Value = cambioSeparadorDec(fondo)
            End If
            ' The orig_* values follow the same pattern as the current dimensions. A blank
            ' origalto still adds one Double parameter holding NULL, so the positional slot is
            ' filled either way.
            If origalto.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@alto", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@orig_alto", OleDbType.Double)).Value = cambioSeparadorDec(origalto)
            End If
            If origlargo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@largo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@orig_largo", OleDbType.Double)).Value = cambioSeparadorDec(origlargo)
            End If
            If origfondo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@fondo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@orig_fondo", OleDbType.Double)).Value = cambioSeparadorDec(origfondo)
            End If
            ' cantidad arrives as text but is bound as an Integer, so "3" is stored as 3. The
            ' conversion is attempted when the command runs, and a non-numeric value fails there
            ' and ends in the log.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@uds", OleDbType.Integer)).Value = cantidad
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@id_padre", OleDbType.Integer)).Value = id_presupuesto
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@padre", OleDbType.Integer)).Value = id_padre
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@aca_pri", OleDbType.Integer)).Value = aca_pri
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@aca_asp", OleDbType.Integer)).Value = aca_asp
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@aca_comb", OleDbType.Integer)).Value = aca_comb
            ' CInt converts decoentity straight away, before the command runs. "12" becomes 12,
            ' while "" or "abc" throws InvalidCastException and goes to the Catch.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@decoentity", OleDbType.Integer)).Value = CInt(decoentity)
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@tipo", OleDbType.Integer)).Value = tipo
            ' The Boolean flags are bound as OleDbType.Boolean in the same order as the flag
            ' columns especial through oculto in the INSERT.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@especial", OleDbType.Boolean)).Value = especial
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@especial_ancho", OleDbType.Boolean)).Value = especial_ancho
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@especial_alto", OleDbType.Boolean)).Value = especial_alto
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@especial_fondo", OleDbType.Boolean)).Value = especial_fondo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@ignora_incremento_especial", OleDbType.Boolean)).Value = ignora_incremento_especial
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@es_decodata", OleDbType.Boolean)).Value = es_decodata
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@oculto", OleDbType.Boolean)).Value = oculto
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@funcion_aux", OleDbType.VarChar)).Value = funcion_aux
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@funcion_calcula", OleDbType.VarChar)).Value = funcion_calcula
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@style", OleDbType.VarChar)).Value = style
            ' The price and amount strings are bound to Double parameters as they are, without
            ' cambioSeparadorDec. Their text has to be convertible to a number by the provider
            ' when the command executes.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@precio", OleDbType.Double)).Value = precio
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importe", OleDbType.Double)).Value = importe
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importe_especial", OleDbType.Double)).Value = importe_especial
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@incremento_especial_moneda", OleDbType.Double)).Value = incremento_especial_moneda
            ' importe_punto is the second-to-last argument of the method but is added here. This
            ' puts it between incremento_especial_moneda and importe_neto, matching its column
            ' position in the INSERT.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importe_punto", OleDbType.Double)).Value = importe_punto
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importe_neto", OleDbType.Double)).Value = importe_neto
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@punto", OleDbType.Double)).Value = punto
            ' Positionally, plus fills the plus column and medicion fills the column named
            ' formula_medicion, because that is the column listed at this point of the INSERT.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@plus", OleDbType.VarChar)).Value = plus
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@medicion", OleDbType.VarChar)).Value = medicion
            ' sim_x and sim_z are strings bound as Integer, so "1" is stored as 1. Text that
            ' cannot be converted makes ExecuteNonQuery fail.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@sim_x", OleDbType.Integer)).Value = sim_x
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@sim_z", OleDbType.Integer)).Value = sim_z
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@dto", OleDbType.Double)).Value = dto
            ' A blank unit is stored as NULL. Both branches add exactly one VarChar parameter, so
            ' the slot for the unidad column is filled either way.
            If unidad.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@ud", OleDbType.VarChar)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@unidad", OleDbType.VarChar)).Value = unidad
            End If
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@acabados", OleDbType.LongVarChar)).Value = acabados
            ' With no photo, a LongVarBinary parameter of size 0 holding NULL is added to keep the
            ' positional slot. Otherwise the size is set to the array length, so a 2048-byte image
            ' is bound with size 2048.
            If photo Is Nothing Then
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@photo", OleDbType.LongVarBinary, 0)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@photo", OleDbType.LongVarBinary, photo.Length)).Value = photo
            End If
            ' parametros and formula_medicion follow photo. By position, formula_medicion fills
            ' the formula_medicion_decodata column and parametros fills parametros.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@parametros", OleDbType.VarChar)).Value = parametros
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@formula_medicion", OleDbType.VarChar)).Value = formula_medicion
            ' The group prices, group amounts and the price limits are bound as Doubles from their
            ' string arguments, in the column order precioGrupo through precio_maximo.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@precioGrupo", OleDbType.Double)).Value = precioGrupo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importeGrupo", OleDbType.Double)).Value = importeGrupo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@importeNetoGrupo", OleDbType.Double)).Value = importeNetoGrupo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@precio_minimo", OleDbType.Double)).Value = precio_minimo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@precio_maximo", OleDbType.Double)).Value = precio_maximo
            ' These ordering and position values are passed through as VarChar with no
            ' blank-to-NULL handling, so an empty string is stored as an empty string.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@orden_global", OleDbType.VarChar)).Value = orden_global
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@nombre_catalogo", OleDbType.VarChar)).Value = nombre_catalogo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@orden_dls", OleDbType.VarChar)).Value = orden_dls
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@posicion", OleDbType.VarChar)).Value = posicion
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@cortes", OleDbType.VarChar)).Value = cortes
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@posiciones", OleDbType.VarChar)).Value = posiciones
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@ordenacion_lineas", OleDbType.VarChar)).Value = ordenacion_lineas
            ' The remaining values follow the tail of the INSERT column list, from tieneRPL
            ' through id_entidades_deco, one Add per column.
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@tieneRPL", OleDbType.Boolean)).Value = tieneRPL
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@res_original", OleDbType.VarChar)).Value = res_original
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@no_actualizar", OleDbType.Boolean)).Value = no_actualizar
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@compo", OleDbType.VarChar)).Value = compo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@nuevo_elem_grupo", OleDbType.Boolean)).Value = nuevo_elem_grupo
            CurrentCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("@id_entidades_deco", OleDbType.VarChar)).Value = id_entidades_deco

            ' The column list and the VALUES list are paired by position, not by name. For
            ' example, cref receives @ref, ref receives @refDBF, cdes receives @des, cantidad
            ' receives @uds, estilo receives @style and foto receives @photo. Adding, removing or
            ' reordering a column here requires the same change in the Add sequence above.
            CurrentCommand.CommandText = "INSERT INTO LineasDetalle (id_presupuesto,catalogo,id_catalogo," & _
                                "cref,ref,res,res_especial,res_parametrico,cdes,obs,alto,largo,fondo,orig_alto,orig_largo,orig_fondo,cantidad,id_padre,padre," & _
                                "aca_pri,aca_asp,aca_comb,decoentity_id,tipo,especial,especial_ancho,especial_alto,especial_fondo,ignora_incremento_especial,es_decodata,oculto,funcion_aux,funcion_calcula," & _
                                "estilo,precio,importe,importe_especial,incremento_especial_moneda,importe_punto,importe_neto,punto,plus,formula_medicion,sim_x,sim_z,dto,unidad,acabados,foto,parametros," & _
                                "formula_medicion_decodata,precioGrupo,importeGrupo,importeNetoGrupo,precio_minimo,precio_maximo,orden_global,nombre_catalogo,orden_dls,posicion,cortes,posiciones,ordenacion_lineas,tieneRPL,res_original,no_actualizar,compo,nuevo_elem_grupo,id_entidades_deco)" & _
                                " VALUES (@id_presupuesto,@catalogo,@id_catalogo," & _
                                "@ref,@refDBF,@res,@res_especial,@res_parametrico,@des,@obs,@alto,@largo,@fondo,@orig_alto,@orig_largo,@orig_fondo,@uds,@id_padre,@padre," & _
                                "@aca_pri,@aca_asp,@aca_comb,@decoentity,@tipo,@especial,@especial_ancho,@especial_alto,@especial_fondo,@ignora_incremento_especial,@es_decodata,@oculto,@funcion_aux,@funcion_calcula," & _
                                "@style,@precio,@importe,@importe_especial,@incremento_especial_moneda,@importe_punto,@importe_neto,@punto,@plus,@medicion,@sim_x,@sim_z,@dto,@unidad,@acabados,@photo,@parametros," & _
                                "@formula_medicion,@precioGrupo,@importeGrupo,@importeNetoGrupo,@precio_minimo,@precio_maximo,@orden_global,@nombre_catalogo,@orden_dls,@posicion,@cortes,@posiciones,@ordenacion_lineas,@tieneRPL,@res_original,@no_actualizar,@compo,@nuevo_elem_grupo,@id_entidades_deco)"

            ' The connection is opened only when its state is Closed, and it is not closed
            ' afterwards. An already open connection is simply reused, and it stays open after
            ' this call returns.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            ' The affected-row count returned by ExecuteNonQuery is discarded. Success is
            ' therefore visible only as the absence of a log entry.
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' The log line has the form "insertarLineasDetalle: <name of the method that
            ' threw>--<full exception text>". The exception is not rethrown.
            escribirFicheroLog("insertarLineasDetalle: " + ex.TargetSite.Name + "--" + ex.ToString)
        End Try
    End Sub

#End Region

#End Region

End Class
End Namespace
