' Reads and writes the detail lines of a budget, which sit in presupuestosdeta and point to their
' header through id_cabecera. A reference for a component is worked out from the campoc20 values
' already on the header, and the lines are then deleted, inserted, updated or counted through SQL
' commands. Every command runs on the shared connection gg_cnLanneRix. It is opened only when
' found Closed and is left open afterwards. Each method except the reference lookup replaces the
' shared CurrentCommand, so a command built by one call is gone once another of these methods
' runs.
Imports System.Data.OleDb
Imports App.Text.SharedState

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Returns p_compo, the separator gg_separador_compo and a number one above the highest suffix
    ''' already used for that component on the header. For example, with p_compo "A" and rows "A",
    ''' separator, "2" and " a ", separator, "5", the result ends in 6.
    ''' </summary>
    Public Shared Function getRefCompo(ByVal p_compo As String, ByVal p_id_presupuesto As Integer) As String

        Dim resultado As String
        Dim compo As Integer = -1
        Dim campo_seleccion = "campoc20"
        ' The suffix starts at 1, so a header with no matching campoc20 value yields suffix 1.
        Dim rastreador As Integer = 1
        Try
            Dim ds As New DataSet
            ' The header id is an Integer concatenated into the SQL, so only digits and a possible
            ' minus sign reach the query text. The adapter opens and closes the connection itself
            ' if it is closed.
            Dim da As New OleDbDataAdapter("SELECT * FROM PRESUPUESTOSDETA WHERE id_cabecera= " & p_id_presupuesto, gg_cnLanneRix)
            da.Fill(ds, "presupuestosdeta")

            ' The highest matching suffix decides the number, whatever the row order.
            ' The query has no ORDER BY.
            For Each rDetalle As DataRow In ds.Tables("presupuestosdeta").Rows()
                If (rDetalle("campoc20").ToString.Length > 0) Then
                    Dim campo As String = rDetalle("campoc20").ToString
                    ' A value in which the separator appears more than once splits into more than
                    ' two parts and is skipped by the length check below.
                    Dim array_aux() As String = campo.Split(New Char() {gg_separador_compo})

                    If (array_aux.Length = 2) Then
                        ' The prefix match ignores case and surrounding spaces, so " a " counts as
                        ' the component "A".
                        If (array_aux(0).Trim.ToUpper = p_compo.Trim.ToUpper) Then
                            If (IsNumeric(array_aux(1))) Then
                                ' Each numeric suffix is parsed as Double, incremented and rounded
                                ' by CInt. Max keeps the largest candidate. Example: the suffixes
                                ' 2 and 5 give Max(Max(1, 3), 6) = 6.
                                rastreador = Math.Max(rastreador, CInt(CDbl(array_aux(1)) + 1))
                            End If
                        End If
                    End If
                End If
            Next
            resultado = p_compo & gg_separador_compo & rastreador
        Catch ex As Exception
            escribirFicheroLog("getRefCompo:" & ex.TargetSite.Name & "> " & ex.ToString)
            ' Any failure, including a failed query, falls back to suffix 1 without looking at
            ' existing rows.
            resultado = p_compo & gg_separador_compo & "1"
        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Deletes every detail row and every presupuestosremate row whose id_cabecera equals the given
    ''' value. Failures are logged and not rethrown.
    ''' </summary>
    Public Shared Function borrarLineasDetalle(ByVal p_id_presupuesto As Integer) As Double
        Dim resultado As Double

        Try

            '                                                       ATENCIÓN ATENCIÓN ATENCIÓN 
            '              los borrados se hacen con el ID_CABECERA Y NO CON EL ID_PRESUPUESTO
            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' One parameter is attached once and serves both DELETE statements, because the
            ' command object is reused with only its text changed.
            CurrentCommand.Parameters.AddWithValue("@id_presupuesto", p_id_presupuesto)
            CurrentCommand.CommandText = "DELETE FROM presupuestosdeta WHERE id_cabecera=@id_presupuesto"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()

            ' The remate rows are only removed after the detail delete returns. If that first
            ' delete throws, control jumps to the Catch and this second statement never runs.
            CurrentCommand.CommandText = "DELETE FROM presupuestosremate  WHERE id_cabecera=@id_presupuesto"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()

        Catch ex As Exception
            escribirFicheroLog("borrarLineasDetalle:" & ex.TargetSite.Name & "> " & ex.ToString)
        End Try
        Return resultado
    End Function

    ''' <summary>
    ''' Inserts one detail line for the header id_presupuesto. The column list in the SQL matches
    ''' the set of fields that numeroFilasLineasDetalle compares, so the two can be paired to look
    ''' for an identical line before inserting.
    ''' </summary>
    Public Shared Sub actualizarLineasDetalle(ByVal id_presupuesto As Integer, ByVal catalogo As String, ByVal refDBF As String, ByVal res As String, ByVal alto As String, ByVal largo As String, ByVal fondo As String, ByVal id_padre As Integer, ByVal style As String, ByVal importe As String, ByVal importe_neto As String)
        Try
            CurrentCommand = gg_cnLanneRix.CreateCommand()

            ' OleDbCommand binds parameters by the order they are added, not by their names. The
            ' Add calls must therefore follow the order of the placeholders in the SQL text. CDec
            ' on a non-numeric string throws before anything is executed, so no row is written.
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_neto", OleDbType.Double)).Value = redondeo(CDec(importe_neto), gg_decimales_importes)
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe", OleDbType.Double)).Value = redondeo(CDec(importe), gg_decimales_importes)

            CurrentCommand.Parameters.Add(New OleDbParameter("@catalogo", OleDbType.VarChar)).Value = catalogo
            CurrentCommand.Parameters.Add(New OleDbParameter("@refDBF", OleDbType.VarChar)).Value = refDBF
            CurrentCommand.Parameters.Add(New OleDbParameter("@res", OleDbType.VarChar)).Value = res

            ' The dimension strings go to the Double parameters as they are. Unlike the update
            ' overload, blank values are not turned into NULL here.
            CurrentCommand.Parameters.Add(New OleDbParameter("@alto", OleDbType.Double)).Value = alto
            CurrentCommand.Parameters.Add(New OleDbParameter("@largo", OleDbType.Double)).Value = largo
            CurrentCommand.Parameters.Add(New OleDbParameter("@fondo", OleDbType.Double)).Value = fondo
            CurrentCommand.Parameters.Add(New OleDbParameter("@id_padre", OleDbType.Integer)).Value = id_padre
            CurrentCommand.Parameters.Add(New OleDbParameter("@style", OleDbType.VarChar)).Value = style
            CurrentCommand.Parameters.Add(New OleDbParameter("@id_presupuesto", OleDbType.Integer)).Value = id_presupuesto

            ' largo is stored in the ancho column, id_padre in id_vinculo_padre and style in
            ' id_forma.
            CurrentCommand.CommandText = "INSERT INTO presupuestosdeta (neto, importe, catalogo, refdbf, res, alto,ancho,fondo, id_vinculo_padre, id_forma, id_cabecera) VALUES (@importe_neto, @importe, @catalogo,@refDBF,@res,@alto,@largo,@fondo,@id_padre , @style, @id_presupuesto)"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            ' The error is only logged, so the caller cannot tell whether the row was inserted.
            escribirFicheroLog("actualizarLineasDetalle:" & ex.TargetSite.Name & "> " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the point, price, amount and net amount of the single line whose primary key is
    ''' p_id. All four values are converted with CDec and passed through redondeo with
    ''' gg_decimales_importes before binding.
    ''' </summary>
    Public Shared Sub actualizarLineasDetalle(ByVal p_id As Integer, ByVal p_punto As String, ByVal p_precio As String, ByVal p_importe As String, ByVal p_importe_neto As String)
        Try

            CurrentCommand = gg_cnLanneRix.CreateCommand()
            CurrentCommand.Parameters.Add(New OleDbParameter("@punto", OleDbType.Double)).Value = redondeo(CDec(p_punto), gg_decimales_importes)

            CurrentCommand.Parameters.Add(New OleDbParameter("@precio", OleDbType.Double)).Value = redondeo(CDec(p_precio), gg_decimales_importes)
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe", OleDbType.Double)).Value = redondeo(CDec(p_importe), gg_decimales_importes)
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_neto", OleDbType.Double)).Value = redondeo(CDec(p_importe_neto), gg_decimales_importes)

            CurrentCommand.Parameters.Add(New OleDbParameter("@id", OleDbType.Integer)).Value = p_id

            ' The parameters were added in the same order as the placeholders, with @id last to
            ' match the WHERE clause.
            CurrentCommand.CommandText = "UPDATE presupuestosdeta SET punto = @punto, precio=@precio, importe=@importe, neto=@importe_neto WHERE id=@id"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog("actualizarLineasDetalle:" & ex.TargetSite.Name & "> " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the dimensions, special flags, calculation functions and all line and group amounts
    ''' of the line with primary key id. The ignora_incremento column is only written when
    ''' cambioIgnoraIncrementoEspecial is True.
    ''' </summary>
    Public Shared Sub actualizarLineasDetalle(ByVal id As Integer, ByVal alto As String, ByVal largo As String, ByVal fondo As String, ByVal especial As Boolean, ByVal especial_ancho As Boolean, _
                                     ByVal especial_alto As Boolean, ByVal especial_fondo As Boolean, ByVal funcion_aux As String, ByVal funcion_calcula As String, _
                                     ByVal precio As String, ByVal importe As String, ByVal importe_especial As String, ByVal incremento_especial_moneda As String, ByVal importe_punto As String, ByVal importe_neto As String, _
                                    ByVal punto As String, ByVal precioGrupo As String, ByVal importeGrupo As String, ByVal importeNetoGrupo As String, Optional ByVal cambioIgnoraIncrementoEspecial As Boolean = False, Optional ByVal ignoraIncrementoEspecial As Boolean = False)
        Try

            CurrentCommand = gg_cnLanneRix.CreateCommand()
            ' A blank or whitespace-only dimension is stored as NULL. Any other value goes through
            ' cambioSeparadorDec before binding.
            If alto.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New OleDbParameter("@alto", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New OleDbParameter("@alto", OleDbType.Double)).Value = cambioSeparadorDec(alto)
            End If

            If largo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New OleDbParameter("@largo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New OleDbParameter("@largo", OleDbType.Double)).Value = cambioSeparadorDec(largo)
            End If
            If fondo.Trim.Length = 0 Then
                CurrentCommand.Parameters.Add(New OleDbParameter("@fondo", OleDbType.Double)).Value = DBNull.Value
            Else
                CurrentCommand.Parameters.Add(New OleDbParameter("@fondo", OleDbType.Double)).Value = cambioSeparadorDec(fondo)
            End If

            CurrentCommand.Parameters.Add(New OleDbParameter("@especial", OleDbType.Boolean)).Value = especial
            CurrentCommand.Parameters.Add(New OleDbParameter("@especial_ancho", OleDbType.Boolean)).Value = especial_ancho
            CurrentCommand.Parameters.Add(New OleDbParameter("@especial_alto", OleDbType.Boolean)).Value = especial_alto
            CurrentCommand.Parameters.Add(New OleDbParameter("@especial_fondo", OleDbType.Boolean)).Value = especial_fondo

            '-----------------------si la linea no es especial se quita la funcion especial para evitar que se acumulen talas funciones y ralenticen los calculos
            If especial = False Then
                funcion_aux = ""
            End If

            ' Binding is positional, so this parameter, named @funcion_calcula but holding
            ' funcion_aux, fills the funcion_aux column. The next one, @funcion_calcula1, fills
            ' funcion_calcula. Reordering these two Add calls would swap the stored values.
            CurrentCommand.Parameters.Add(New OleDbParameter("@funcion_calcula", OleDbType.VarChar)).Value = funcion_aux
            CurrentCommand.Parameters.Add(New OleDbParameter("@funcion_calcula1", OleDbType.VarChar)).Value = funcion_calcula
            ' These amounts are bound as the caller's strings, without the CDec and redondeo step
            ' used by the other overloads.
            CurrentCommand.Parameters.Add(New OleDbParameter("@precio", OleDbType.Double)).Value = precio
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_especial", OleDbType.Double)).Value = importe_especial
            CurrentCommand.Parameters.Add(New OleDbParameter("@incremento_especial", OleDbType.Double)).Value = incremento_especial_moneda
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_punto", OleDbType.Double)).Value = importe_punto
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_neto", OleDbType.Double)).Value = importe_neto
            CurrentCommand.Parameters.Add(New OleDbParameter("@punto", OleDbType.Double)).Value = punto
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe", OleDbType.Double)).Value = importe

            CurrentCommand.Parameters.Add(New OleDbParameter("@precio_grupo", OleDbType.Double)).Value = precioGrupo
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_grupo", OleDbType.Double)).Value = importeGrupo
            CurrentCommand.Parameters.Add(New OleDbParameter("@importe_neto_grupo", OleDbType.Double)).Value = importeNetoGrupo

            ' When the flag is False, no extra parameter is added and ignora_incremento keeps its
            ' stored value.
            If cambioIgnoraIncrementoEspecial Then

                CurrentCommand.Parameters.Add(New OleDbParameter("@ignora_incremento", OleDbType.Boolean)).Value = ignoraIncrementoEspecial

                ' The id is concatenated into the SQL instead of being bound. This leaves
                ' @ignora_incremento as the last placeholder, matching its place as the last
                ' parameter added.
                CurrentCommand.CommandText = "UPDATE presupuestosdeta SET alto=@alto, ancho=@largo, fondo=@fondo, especial=@especial, especial_ancho=@especial_ancho, especial_alto=@especial_alto, especial_fondo=@especial_fondo, funcion_aux=@funcion_aux, funcion_calcula=@funcion_calcula, precio=@precio, importe_especial=@importe_especial," & _
                                        "incremento_especial_moneda=@incremento_especial, importe_punto=@importe_punto, neto=@importe_neto, punto=@punto, importe=@importe, precio_grupo=@precio_grupo, importe_grupo=@importe_grupo, importe_neto_grupo=@importe_neto_grupo, ignora_incremento=@ignora_incremento WHERE id=" & id
            Else
                ' Same assignments as above minus ignora_incremento, so the parameter count here
                ' is one lower.
                CurrentCommand.CommandText = "UPDATE presupuestosdeta SET alto=@alto, 
                                                                        ancho=@largo, 
                                                                        fondo=@fondo, 
                                                                        especial=@especial, 
                                                                        especial_ancho=@especial_ancho, 
                                                                        especial_alto=@especial_alto, 
                                                                        especial_fondo=@especial_fondo, 
                                                                        funcion_aux=@funcion_aux, 
                                                                        funcion_calcula=@funcion_calcula, 
                                                                        precio=@precio, 
                                                                        importe_especial=@importe_especial," & _
                                        "incremento_especial_moneda=@incremento_especial," & _
                                        "importe_punto=@importe_punto, " & _
                                        "neto=@importe_neto, " & _
                                        "punto=@punto, " & _
                                        "importe=@importe, " & _
                                        "precio_grupo=@precio_grupo, " & _
                                        "importe_grupo=@importe_grupo, " & _
                                        "importe_neto_grupo=@importe_neto_grupo WHERE id=" & id
            End If


            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            CurrentCommand.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog("actualizarLineasDetalle:" & ex.TargetSite.Name & "> " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Counts the lines on header id_presupuesto whose catalogue, reference, res, dimensions,
    ''' parent link and form all equal the given values. A result of 0 means no identical line
    ''' exists yet.
    ''' </summary>
    Public Shared Function numeroFilasLineasDetalle(ByVal id_presupuesto As Integer, ByVal catalogo As String, ByVal refDBF As String, ByVal res As String, ByVal alto As String, ByVal largo As String, ByVal fondo As String, ByVal id_padre As Integer, ByVal style As String) As Integer
        Try
            CurrentCommand = gg_cnLanneRix.CreateCommand()

            CurrentCommand.Parameters.Add(New OleDbParameter("@catalogo", OleDbType.VarChar)).Value = catalogo
            CurrentCommand.Parameters.Add(New OleDbParameter("@refDBF", OleDbType.VarChar)).Value = refDBF
            CurrentCommand.Parameters.Add(New OleDbParameter("@res", OleDbType.VarChar)).Value = res
            CurrentCommand.Parameters.Add(New OleDbParameter("@alto", OleDbType.Double)).Value = alto
            CurrentCommand.Parameters.Add(New OleDbParameter("@ancho", OleDbType.Double)).Value = largo
            CurrentCommand.Parameters.Add(New OleDbParameter("@fondo", OleDbType.Double)).Value = fondo
            CurrentCommand.Parameters.Add(New OleDbParameter("@vinculo", OleDbType.Integer)).Value = id_padre
            CurrentCommand.Parameters.Add(New OleDbParameter("@forma", OleDbType.VarChar)).Value = style
            CurrentCommand.Parameters.Add(New OleDbParameter("@id_presupuesto", OleDbType.Integer)).Value = id_presupuesto

            ' The placeholders follow the parameter order above. A differing spelling such as
            ' @refdbf against @refDBF has no effect, because binding goes by position.
            CurrentCommand.CommandText = "SELECT count(*) FROM presupuestosdeta WHERE catalogo=@catalogo AND refdbf=@refdbf AND res=@res AND alto=@alto AND ancho=@ancho AND fondo=@fondo AND id_vinculo_padre=@vinculo AND id_forma=@forma AND id_cabecera=@id_presupuesto"
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' On error the exception is logged and passed on to the caller.
            Return CInt(CurrentCommand.ExecuteScalar())
        Catch ex As Exception
            ' Unlike the other methods here, the exception is rethrown after logging, so the
            ' caller must handle it and receives no count.
            escribirFicheroLog("getnumeroFilasLineasDetalle:" & ex.TargetSite.Name & "> " & ex.ToString)
            Throw
        End Try
    End Function

End Class
End Namespace
