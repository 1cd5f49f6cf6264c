' Turns the lines of the budget held in AppData.gg_dsPresupuesto into factory order headers and
' order lines in the database reached through AppData.gg_cnLanneRix, then works out per-order sums
' and refreshes the form's order list. GenerateFactoryOrders first checks that the in-memory
' budget has lines and exactly one matching budget row. It may ask for confirmation, and then
' deletes the orders, piece labels and history already stored for g_id_presupuesto in one
' transaction. It then walks the lines in table order, skipping those whose TipoPedido is 2. A
' query built from the first "_" part of each article code finds an order id, or a new header is
' inserted. A line carrying one special code joins the previous line's order through
' estadoAnterior. Every order id used is collected in arr_pedidos, and a second pass reads values
' for each stored line of those orders, writes them back to the line and sums two of them into a
' per-order update.
Imports System.Runtime.InteropServices
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Text
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Imports nspaceLannerix.Lannerix
Imports nspaceLannerix.AppGlobals
Imports nspaceLannerix.AppStrings

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits Form

#Region "Variables y constantes"
#End Region

#Region "Procedimientos"
    ''' <summary>
    ''' Builds the factory orders for g_id_presupuesto. With mostrarMensajes True it asks before
    ''' starting and again before replacing existing orders, and at the end shows a message and
    ''' switches tab. With False no prompt appears, existing non-kit orders are deleted without
    ''' asking, and only the order list is reloaded. It returns early, having written nothing, when
    ''' the budget has no lines, has no single matching budget row, or the user answers no.
    ''' </summary>
    Private Sub GenerateFactoryOrders(Optional ByVal mostrarMensajes As Boolean = True)

        Dim indicadorE, indicadorM, indicadorP As Integer
        Dim textoNotas, medidaA, codTipo, codArt As String
        Dim codigoPre As String = String.Empty
        Dim codigoExtra, idLinea, datoLinea8 As String
        Dim dsPresupuesto As DataSet
        Dim coeficiente As String
        ' Per-line flags, true when the current measure A, B or C differs as text from its
        ' original value. The measure-type check can clear them again, and all three go to
        ' aplicaParametros.
        Dim activo, cambioA, cambioB, cambioC As Boolean
        Dim fechaPedido, medidaC, textoMedidas, datoLinea1 As String
        Dim numeroLinea, idCliente, idComercial, idCodigo, id_tratamiento_cristal, idAuxiliar As Integer
        ' Id of the order the current line belongs to. It is declared Object because it takes
        ' either an ExecuteScalar result or an Integer parsed from estadoAnterior, and Nothing
        ' means no order was found for the line.
        Dim pedidoFabrica As Object
        Dim idPresupuestoPedido As Integer
        ' Distinct order ids used in this run, in the order they were first seen; the totals pass
        ' at the end walks exactly these.
        Dim arr_pedidos As ArrayList
        Dim importe As Double
        Dim importeEspecial As Decimal
        Dim importeNeto As Double
        Dim importeInicial3, importeInicial2 As Decimal
        Dim valorDoble2, valorDoble3 As Double
        Dim incrementoEspecialMoneda As Decimal
        Dim importeInicial As Double
        Dim medidaB, cantidadTexto, datoLinea2 As String
        Dim numeroPedido As String = String.Empty
        Dim textoLargoLinea, estadoPedido As String
        Dim marcado As Boolean
        Dim datoExtra1, datoExtra2, numeroOrden, medidaAOriginal, medidaCOriginal, medidaBOriginal, tipoMedida As String
        Dim imagenLinea As Byte()
        Dim textoCalculo As String
        Dim precio, puntoMaximo, puntoMinimo, valorDoble1, precioBase As Double
        Dim referencia, datoLinea4, datoLinea5 As String
        Dim descripcionPedido As String = String.Empty

        estadoPedido = String.Empty
        fechaPedido = String.Empty
        dsPresupuesto = Nothing
        pedidoFabrica = Nothing
        datoLinea1 = String.Empty
        codArt = String.Empty
        datoLinea2 = String.Empty
        referencia = String.Empty
        datoLinea4 = String.Empty
        datoLinea5 = String.Empty
        Dim datoLinea6 As String = String.Empty
        Dim datoLinea7 As String = String.Empty
        datoLinea8 = String.Empty
        textoLargoLinea = String.Empty
        medidaA = String.Empty
        medidaB = String.Empty
        medidaC = String.Empty
        medidaAOriginal = String.Empty
        medidaBOriginal = String.Empty
        medidaCOriginal = String.Empty
        codTipo = String.Empty
        idLinea = String.Empty
        Dim codigoA, codigoB As String
        Dim datoLinea9 As String = String.Empty
        ' precio, importe and importeNeto are set to zero once, before the loop, and are never
        ' reloaded from the row, so each line enters aplicaParametros with whatever the previous
        ' line left in them.
        precio = 0
        puntoMinimo = 0
        puntoMaximo = 0
        importe = 0
        importeNeto = 0
        precioBase = 0
        ' Every variable given a text-table value from here down is only a starting value: each
        ' one is set again from the current row, or from a fixed text, for every line before it is
        ' bound.
        textoCalculo = TitleTexts.GetString(741581151)
        cantidadTexto = PromptTexts.GetString(741581133)
        codigoA = SqlTexts.GetString(741581164)
        codigoB = QueryTexts.GetString(741581146)
        coeficiente = MessageTexts.GetString(741581141)
        Dim idAuxiliar2 As Integer
        Dim unidad As String = String.Empty
        textoNotas = String.Empty
        tipoMedida = MessageTexts.GetString(741581149)
        textoMedidas = LabelTexts.GetString(741581126)
        valorDoble1 = 0
        valorDoble2 = 0
        valorDoble3 = 0
        datoExtra2 = LabelTexts.GetString(741581126)
        datoExtra1 = MiscTexts.GetString(741581142)
        numeroOrden = ErrorTexts.GetString(741581146)
        arr_pedidos = Nothing
        marcado = False
        id_tratamiento_cristal = -1
        codigoExtra = LabelTexts.GetString(741581126)

        Dim existePresupuestoBBDD As DataRow()
        ' estadoAnterior carries the previous line's order id as text from one iteration to the
        ' next.
        Dim estadoAnterior, codigoSufijo, codigoPrefijo As String
        Dim codigo_pre As String()
        Dim idCodigoObj As Object
        Dim nombreCodigo As String
        Dim ultimoNumero, valorNombre As Object
        Dim formatoNumero As String
        Dim siguienteNumero, i As Integer
        Dim cmdTotales As OleDbCommand
        Dim lector As OleDbDataReader
        Dim dsLineasPedido As DataSet
        Dim idPedido As Integer
        ' The totals pass keeps these values as text and converts them through Decimal at each
        ' arithmetic step.
        Dim sumaA, sumaB, parcialB, nuevoB, parcialA, nuevoA, parcialC, nuevoC As String
        Dim cmdLinea As OleDbCommand

        Try
            ' Each check exits silently: the DataSet has no tables, it has no Lineas table (the
            ' collection indexer gives Nothing for a missing name), or Lineas has no rows.
            If AppData.gg_dsPresupuesto.Tables.Count = 0 Then Exit Sub
            If AppData.gg_dsPresupuesto.Tables("Lineas") Is Nothing Then Exit Sub
            If AppData.gg_dsPresupuesto.Tables("Lineas").Rows.Count = 0 Then Exit Sub

            ' The budget must appear exactly once in the in-memory Presupuestos table. Zero or
            ' duplicate matches end the run before the database is queried or changed.
            existePresupuestoBBDD = AppData.gg_dsPresupuesto.Tables("Presupuestos").Select("Id_Presupuesto=" & g_id_presupuesto)
            If existePresupuestoBBDD.Length = 0 Or existePresupuestoBBDD.Length > 1 Then
                Exit Sub
            End If
            dsPresupuesto = New DataSet
            ' The budget row is read again from the database into its own DataSet, which the
            ' special-code lines search further down. An empty result here also ends the run with
            ' nothing written.
            AppData.gg_ad = New OleDbDataAdapter("SELECT * FROM Presupuestos WHERE Id_Presupuesto =" & g_id_presupuesto & QueryTexts.GetString(741581305), AppData.gg_cnLanneRix)
            AppData.gg_ad.Fill(dsPresupuesto, "Presupuestos")

            If dsPresupuesto.Tables("Presupuestos").Rows.Count = 0 Then Exit Sub

            ' The question includes PhoneTextBox.Text, and answering no leaves the database
            ' untouched.
            If mostrarMensajes = True Then
                If DataLayer.DL_General.Msg("Se van a generar los pedidos de fábrica del presupuesto " & PhoneTextBox.Text & "." & vbNewLine & _
                  "¿Desea continuar con el proceso?", "Pregunta", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.PedidoFabrica, DataLayer.DL_General.tipoMsg.msgGeneral, CaptionTexts.GetString(741581123), 0, True) = Mensaje.respuesta.no Then Exit Sub
            End If

            ' Every command below, including the delete transaction, runs on this one shared
            ' connection, which is opened here only if it is closed.
            If AppData.gg_cnLanneRix.State = ConnectionState.Closed Then
                AppData.gg_cnLanneRix.Open()
            End If

            If DataLayer.DL_General.existenPedidos(g_id_presupuesto) Then
                'Si ya existen pedidos, los eliminamos antes de generarlos de nuevo
                If mostrarMensajes = True Then
                    'preguntamos
                    If DataLayer.DL_General.Msg("Ya existen pedidos para este presupuesto." & vbNewLine & "Se van a regenerar los pedidos." & vbNewLine & _
                           "Tendrá que actualizar a mano los pedidos generados en el Kanban" & vbNewLine & "¿Desea Continuar?", _
                            "Aviso", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, ConfigTexts.GetString(741581135), 0, True) = Mensaje.respuesta.no Then
                        ' Answering no here also exits before any deletion, so the stored orders
                        ' stay as they are.
                        Exit Sub
                    Else

                        ' The three deletes share one transaction, and Commit is reached only
                        ' after all of them succeed. The inserts that follow run outside it, so a
                        ' later failure in this run does not bring the deleted rows back.
                        Dim transaccionEliminarPedidos As OleDbTransaction = AppData.gg_cnLanneRix.BeginTransaction

                        AppData.CurrentCommand = New OleDbCommand("DELETE FROM Pedidos WHERE ID_Presupuesto=" & g_id_presupuesto & TitleTexts.GetString(741581079), AppData.gg_cnLanneRix)
                        AppData.CurrentCommand.Transaction = transaccionEliminarPedidos
                        AppData.CurrentCommand.ExecuteNonQuery()

                        AppData.CurrentCommand = New OleDbCommand("DELETE FROM Etiquetas_Piezas WHERE ID_Presupuesto=" & g_id_presupuesto & ConfigTexts.GetString(741581184), AppData.gg_cnLanneRix)
                        AppData.CurrentCommand.Transaction = transaccionEliminarPedidos
                        AppData.CurrentCommand.ExecuteNonQuery()

                        AppData.CurrentCommand = New OleDbCommand("DELETE FROM Historial WHERE ID_Presupuesto=" & g_id_presupuesto, AppData.gg_cnLanneRix)
                        AppData.CurrentCommand.Transaction = transaccionEliminarPedidos
                        AppData.CurrentCommand.ExecuteNonQuery()

                        transaccionEliminarPedidos.Commit()
                    End If
                Else
                    ' Silent path: no question is asked, and the Pedidos delete is limited to rows
                    ' whose Kit is 0 or null, so kit orders remain. Historial is cleared for the
                    ' whole budget in both branches.
                    Dim transaccionEliminarPedidosSilencio As OleDbTransaction = AppData.gg_cnLanneRix.BeginTransaction

                    AppData.CurrentCommand = New OleDbCommand("DELETE FROM Pedidos WHERE ID_Presupuesto=" & g_id_presupuesto & " and (Kit=0 or Kit is null)", AppData.gg_cnLanneRix)
                    AppData.CurrentCommand.Transaction = transaccionEliminarPedidosSilencio
                    AppData.CurrentCommand.ExecuteNonQuery()

                    AppData.CurrentCommand = New OleDbCommand("DELETE FROM Etiquetas_Piezas WHERE ID_Presupuesto=" & g_id_presupuesto & QueryTexts.GetString(741581298), AppData.gg_cnLanneRix)
                    AppData.CurrentCommand.Transaction = transaccionEliminarPedidosSilencio
                    AppData.CurrentCommand.ExecuteNonQuery()

                    AppData.CurrentCommand = New OleDbCommand("DELETE FROM Historial WHERE ID_Presupuesto=" & g_id_presupuesto, AppData.gg_cnLanneRix)
                    AppData.CurrentCommand.Transaction = transaccionEliminarPedidosSilencio
                    AppData.CurrentCommand.ExecuteNonQuery()

                    transaccionEliminarPedidosSilencio.Commit()
                End If
            End If

            'Generar pedidos fabrica
            arr_pedidos = New ArrayList
            ' The seed "1" is what a first line carrying the special code compares against the
            ' fixed text below, before any order exists in this run.
            estadoAnterior = "1"
            ' Lines are handled in table order, and the order matters, because a special-code line
            ' takes its order from whichever processed line came just before it.
            For Each dr As DataRow In AppData.gg_dsPresupuesto.Tables("Lineas").Rows
                activo = False
                cambioB = False
                cambioA = False
                cambioC = False
                codigoPrefijo = String.Empty
                codigoSufijo = String.Empty
                codigo_pre = Nothing

                ' Lines whose TipoPedido is 2 get no order and no stored line, and they leave
                ' estadoAnterior unchanged. A special-code line that follows one therefore joins
                ' the order of the last line that was processed.
                If dr("TipoPedido") = 2 Then Continue For
                codArt = CStr(dr("Codigoart"))

                ' A line with this code has no group of its own. It joins the order of the line
                ' before it. In one case it instead takes its group from the first row of another
                ' table whose code differs from the excluded value. That search replaces
                ' codigo_pre, which starts from the line's own code if no row qualifies.
                If codArt = PromptTexts.GetString(741581188) Then
                    ' The search below runs only when estadoAnterior equals this fixed text.
                    ' Otherwise the previous order id is reused with no query.
                    If estadoAnterior = CaptionTexts.GetString(741581123) Then
                        codigo_pre = codArt.Trim.Split("_"c)
                        ' Exit For stops at the first qualifying row, so later rows of the table
                        ' are never examined.
                        For Each drPedido As DataRow In dsPresupuesto.Tables(TitleTexts.GetString(741581191)).Rows
                            codArt = CStr(drPedido(TitleTexts.GetString(741581154)))
                            If codArt <> ErrorTexts.GetString(741581275) Then
                                codigo_pre = codArt.Trim.Split("_"c)
                                Exit For
                            End If
                        Next
                        ' Same two-part rule as for ordinary lines below.
                        If codigo_pre.Length = 2 Then
                            codigoPrefijo = codigo_pre(0)
                            codigoSufijo = codigo_pre(1)
                        End If
                        AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                        ' The lookup text is built from the budget id and the code's first part.
                        ' An empty result leaves pedidoFabrica as Nothing, which sends the line
                        ' into the header-creation branch.
                        AppData.CurrentCommand.CommandText = MessageTexts.GetString(741581197) & g_id_presupuesto & QueryTexts.GetString(741581299) & codigo_pre(0) & MessageTexts.GetString(741581095)
                        pedidoFabrica = AppData.CurrentCommand.ExecuteScalar
                    Else
                        ' estadoAnterior holds the CStr of the previous line's order id, or the
                        ' seed "1". CInt turns it back into an id, so this line joins that order
                        ' without any query.
                        pedidoFabrica = CInt(estadoAnterior)
                    End If
                Else
                    codigo_pre = codArt.Trim.Split("_"c)
                    ' Prefix and suffix are set only when the code has exactly one underscore:
                    ' "AB_12" gives "AB" and "12", while "AB" or "A_B_C" leave both empty.
                    ' codigo_pre(0) is always present because Split returns at least one element.
                    If codigo_pre.Length = 2 Then
                        codigoPrefijo = codigo_pre(0)
                        codigoSufijo = codigo_pre(1)
                    End If
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    ' The lookup text combines g_id_presupuesto with the code's first part. When
                    ' ExecuteScalar finds no row it returns Nothing, and a new header is created
                    ' below.
                    AppData.CurrentCommand.CommandText = PromptTexts.GetString(741581189) & g_id_presupuesto & TitleTexts.GetString(741581189) & codigo_pre(0) & PromptTexts.GetString(741581186)
                    pedidoFabrica = AppData.CurrentCommand.ExecuteScalar
                End If

                ' Header creation is reached only when no order id was found or inherited for the
                ' line.
                If pedidoFabrica Is Nothing Then
                    idPresupuestoPedido = g_id_presupuesto
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    AppData.CurrentCommand.CommandText = CaptionTexts.GetString(741581208) & codigo_pre(0) & LabelTexts.GetString(741581101)
                    ' idCodigo falls back to 0 when the lookup returns no row.
                    idCodigoObj = AppData.CurrentCommand.ExecuteScalar
                    If idCodigoObj Is Nothing Then
                        idCodigo = 0
                    Else
                        idCodigo = CInt(idCodigoObj)
                    End If
                    nombreCodigo = LabelTexts.GetString(741581126)
                    Try
                        AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                        AppData.CurrentCommand.CommandText = MiscTexts.GetString(741581194) & idCodigoObj
                        valorNombre = AppData.CurrentCommand.ExecuteScalar
                        ' nombreCodigo falls back to codigo_pre(0) for DBNull, Nothing, blank
                        ' text, or any exception during the lookup or the property read. Only a
                        ' non-blank value goes through CallByName, which reads a property of that
                        ' value by name at run time.
                        If valorNombre IsNot DBNull.Value Then
                            If Not IsNothing(valorNombre) Then
                                If CStr(valorNombre).Trim.Length > 0 Then
                                    nombreCodigo = CStr(CallByName(valorNombre, PromptTexts.GetString(741581187), CallType.Get))
                                Else
                                    nombreCodigo = codigo_pre(0)
                                End If
                            Else
                                nombreCodigo = codigo_pre(0)
                            End If
                        Else
                            nombreCodigo = codigo_pre(0)
                        End If
                    Catch exNombre As Exception
                        nombreCodigo = codigo_pre(0)
                    End Try
                    ' codigoPre keeps the code's first part for the header insert.
                    codigoPre = codigo_pre(0)
                    AppData.gg_cnLanneRix.CreateCommand()
                    AppData.CurrentCommand.CommandText = MiscTexts.GetString(741581195)
                    ultimoNumero = AppData.CurrentCommand.ExecuteScalar
                    ' The scalar decides the new order number. DBNull gives a fixed starting
                    ' number. Otherwise a format pattern is built and the previous value plus one
                    ' is formatted with it.
                    If ultimoNumero Is DBNull.Value Then
                        numeroPedido = MessageTexts.GetString(741581194)
                    Else
                        formatoNumero = PromptTexts.GetString(741581147)
                        ' The loop runs from 0 to the property value minus 1. A value of 3 appends
                        ' the piece three times, and a value of 0 leaves the starting pattern
                        ' alone.
                        For i = 0 To CallByName(ultimoNumero, MessageTexts.GetString(741581085), CallType.Get) - 1
                            formatoNumero &= QueryTexts.GetString(741581146)
                        Next
                        siguienteNumero = CInt(ultimoNumero) + 1
                        numeroPedido = Format(siguienteNumero, formatoNumero)
                    End If
                    ' A non-blank reference typed on the form becomes the description of every
                    ' header created in this run. Otherwise a translated text is followed by
                    ' nombreCodigo.
                    If OrderReferenceTextBox.Text.Trim.Length > 0 Then
                        descripcionPedido = OrderReferenceTextBox.Text
                    Else
                        descripcionPedido = DataLayer.DL_General.traducir(QueryTexts.GetString(741581296)) & LabelTexts.GetString(741581163) & nombreCodigo
                    End If
                    estadoPedido = ErrorTexts.GetString(741581146)
                    ' The date is stored as text in the current culture's short date format.
                    fechaPedido = Now.ToShortDateString
                    idCliente = AppData.gg_id_cliente
                    idComercial = AppData.gg_id_comercial
                    ' The header amounts start at zero. The totals pass at the end writes sumaA
                    ' and sumaB for each order id.
                    importeInicial = 0
                    importeInicial2 = 0
                    importeInicial3 = 0
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    ' OleDb binds these parameters by position, not by name. The order of the Add
                    ' calls must match the placeholders of the insert text set below, and the
                    ' names passed in do not decide where a value goes.
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581193), OleDbType.Integer)).Value = idPresupuestoPedido
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581206), OleDbType.VarChar)).Value = numeroPedido
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581214), OleDbType.Integer)).Value = idCodigo
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581198), OleDbType.VarChar)).Value = codigoPre
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581190), OleDbType.VarChar)).Value = descripcionPedido
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581191), OleDbType.VarChar)).Value = estadoPedido
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MiscTexts.GetString(741581190), OleDbType.VarChar)).Value = fechaPedido
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ErrorTexts.GetString(741581226), OleDbType.Integer)).Value = idCliente
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581214), OleDbType.Integer)).Value = idComercial
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581189), OleDbType.Double)).Value = importeInicial
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581212), OleDbType.Double)).Value = importeInicial2
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581196), OleDbType.Double)).Value = importeInicial3
                    AppData.CurrentCommand.CommandText = SqlTexts.GetString(741581191)
                    AppData.CurrentCommand.ExecuteNonQuery()
                    ' The value returned by the next scalar query becomes pedidoFabrica for this
                    ' line, and through estadoAnterior it also reaches a special-code line that
                    ' follows.
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    AppData.CurrentCommand.CommandText = LabelTexts.GetString(741581186)
                    pedidoFabrica = AppData.CurrentCommand.ExecuteScalar
                End If
                ' estadoAnterior is updated for every line that gets this far, whether its order
                ' was found, inherited or just created.
                estadoAnterior = CStr(pedidoFabrica)
                ' ArrayList.Contains compares with Equals, so an id already collected is not added
                ' again, and the list keeps first-seen order.
                If Not arr_pedidos.Contains(pedidoFabrica) Then
                    arr_pedidos.Add(pedidoFabrica)
                End If

                ' These fields are copied from the row as text. ToString turns DBNull into an
                ' empty string here, unlike the guarded reads below, which substitute fixed texts.
                datoLinea1 = dr(SqlTexts.GetString(741581189)).ToString
                codArt = dr(ConfigTexts.GetString(741581210)).ToString
                datoLinea2 = dr(MiscTexts.GetString(741581250)).ToString
                numeroLinea = CInt(dr(QueryTexts.GetString(741581304)))
                referencia = dr(TitleTexts.GetString(741581192)).ToString
                datoLinea4 = dr(ErrorTexts.GetString(741581200)).ToString
                datoLinea5 = dr(MessageTexts.GetString(741581154)).ToString
                datoLinea6 = dr(PromptTexts.GetString(741581276)).ToString
                datoLinea7 = dr(CaptionTexts.GetString(741581264)).ToString
                datoLinea8 = dr(LabelTexts.GetString(741581192)).ToString
                textoLargoLinea = dr(SqlTexts.GetString(741581171)).ToString

                ' Each measure is read the same way: a fixed text when the column is DBNull,
                ' otherwise the value passed through cambioSeparadorDec and turned back into text.
                If dr(ConfigTexts.GetString(741581190)) Is DBNull.Value Then
                    medidaA = TitleTexts.GetString(741581166)
                Else
                    medidaA = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(QueryTexts.GetString(741581087)))))
                End If
                If dr(TitleTexts.GetString(741581285)) Is DBNull.Value Then
                    medidaB = PromptTexts.GetString(741581133)
                Else
                    medidaB = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(MessageTexts.GetString(741581275)))))
                End If
                If dr(PromptTexts.GetString(741581269)) Is DBNull.Value Then
                    medidaC = SqlTexts.GetString(741581164)
                Else
                    medidaC = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(LabelTexts.GetString(741581256)))))
                End If
                If dr(SqlTexts.GetString(741581293)) Is DBNull.Value Then
                    medidaAOriginal = QueryTexts.GetString(741581146)
                Else
                    medidaAOriginal = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(MiscTexts.GetString(741581187)))))
                End If
                If dr(QueryTexts.GetString(741581256)) Is DBNull.Value Then
                    medidaBOriginal = MessageTexts.GetString(741581141)
                Else
                    medidaBOriginal = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(ErrorTexts.GetString(741581228)))))
                End If
                If dr(MessageTexts.GetString(741581192)) Is DBNull.Value Then
                    medidaCOriginal = LabelTexts.GetString(741581137)
                Else
                    medidaCOriginal = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(CaptionTexts.GetString(741581203)))))
                End If

                ' The change flags compare current and original measures as strings. "120" against
                ' "100" sets the flag, equal strings leave it false, and two spellings of the same
                ' number also count as a change.
                If medidaB <> medidaBOriginal Then
                    cambioB = True
                End If
                If medidaA <> medidaAOriginal Then
                    cambioA = True
                End If
                If medidaC <> medidaCOriginal Then
                    cambioC = True
                End If

                ' tipoMedida and textoMedidas come from the row, with fixed-text defaults.
                ' Together they decide below whether a change flag is kept.
                If dr(ConfigTexts.GetString(741581083)) Is DBNull.Value Then
                    tipoMedida = TitleTexts.GetString(741581151)
                Else
                    tipoMedida = CStr(dr(QueryTexts.GetString(741581249)))
                End If
                If dr(TitleTexts.GetString(741581210)) Is DBNull.Value Then
                    textoMedidas = PromptTexts.GetString(741581147)
                Else
                    textoMedidas = CStr(dr(MessageTexts.GetString(741581186)))
                End If
                ' These numeric fields default to 0 when the column is DBNull. CDbl throws on
                ' non-numeric content, and the outer Catch then logs the error and ends the run.
                If dr(PromptTexts.GetString(741581210)) Is DBNull.Value Then
                    valorDoble1 = 0
                Else
                    valorDoble1 = CDbl(dr(ErrorTexts.GetString(741581300)))
                End If
                If dr(MessageTexts.GetString(741581288)) Is DBNull.Value Then
                    valorDoble2 = 0
                Else
                    valorDoble2 = CDbl(dr(TitleTexts.GetString(741581065)))
                End If
                If dr(ErrorTexts.GetString(741581219)) Is DBNull.Value Then
                    puntoMinimo = 0
                Else
                    puntoMinimo = CDbl(dr(QueryTexts.GetString(741581191)))
                End If
                If dr(TitleTexts.GetString(741581070)) Is DBNull.Value Then
                    puntoMaximo = 0
                Else
                    puntoMaximo = CDbl(dr(MiscTexts.GetString(741581099)))
                End If
                If dr(QueryTexts.GetString(741581268)) Is DBNull.Value Then
                    valorDoble3 = 0
                Else
                    valorDoble3 = CDbl(dr(ConfigTexts.GetString(741581202)))
                End If

                ' A flag is cleared only when the measure type and the measure text are both
                ' non-blank and differ from their fixed texts, and the measure text contains that
                ' measure's marker. For example, with cambioB true and a measure text containing
                ' B's marker, cambioB is false again before aplicaParametros sees it.
                If tipoMedida.Trim.Length > 0 And Not (tipoMedida.Trim = MiscTexts.GetString(741581142)) Then
                    If textoMedidas.Trim.Length > 0 And Not (textoMedidas.Trim = PromptTexts.GetString(741581133)) Then
                        If cambioB AndAlso textoMedidas.IndexOf(ConfigTexts.GetString(741581102)) > -1 Then
                            cambioB = False
                        End If
                        If cambioA AndAlso textoMedidas.IndexOf(LabelTexts.GetString(741581074)) > -1 Then
                            cambioA = False
                        End If
                        If cambioC AndAlso textoMedidas.IndexOf(PromptTexts.GetString(741581269)) > -1 Then
                            cambioC = False
                        End If
                        If Not cambioB And Not cambioA And Not cambioC Then
                            activo = False
                        End If
                    Else
                        activo = False
                    End If
                End If

                ' The special amount and its increment default to 0 and are read as Decimal. Both
                ' go to aplicaParametros, and the special amount is also stored on the line.
                If dr(MiscTexts.GetString(741581081)) Is DBNull.Value Then
                    importeEspecial = 0
                Else
                    importeEspecial = CDec(dr(QueryTexts.GetString(741581106)))
                End If
                If dr(TitleTexts.GetString(741581175)) Is DBNull.Value Then
                    incrementoEspecialMoneda = 0
                Else
                    incrementoEspecialMoneda = CDec(dr(ErrorTexts.GetString(741581270)))
                End If
                If dr(MessageTexts.GetString(741581173)) Is DBNull.Value Then
                    codTipo = LabelTexts.GetString(741581137)
                Else
                    codTipo = CStr(dr(CaptionTexts.GetString(741581064)))
                End If
                ' These columns have no DBNull guard. CInt, CStr or CBool on a null value throws,
                ' the outer Catch logs it, and the orders and lines inserted for earlier rows
                ' remain.
                idAuxiliar = CInt(dr(LabelTexts.GetString(741581287)))
                ' The three indicators are stored as 0 for every line; nothing in this method sets
                ' them to anything else.
                indicadorP = 0
                indicadorE = 0
                indicadorM = 0
                idLinea = CStr(dr(TitleTexts.GetString(741581068)))
                idAuxiliar2 = CInt(dr(ErrorTexts.GetString(741581217)))
                activo = CBool(dr(MessageTexts.GetString(741581268)))
                If dr(PromptTexts.GetString(741581175)) Is DBNull.Value Then
                    datoLinea9 = SqlTexts.GetString(741581131)
                Else
                    datoLinea9 = CStr(dr(LabelTexts.GetString(741581105)))
                End If
                If dr(SqlTexts.GetString(741581251)) Is DBNull.Value Then
                    ' With a DBNull column, precioBase is a fixed text converted with CDbl.
                    ' Otherwise the value goes through cambioSeparadorDec.
                    precioBase = CDbl(QueryTexts.GetString(741581146))
                Else
                    precioBase = DataLayer.DL_General.cambioSeparadorDec(CStr(dr(PromptTexts.GetString(741581208))))
                End If
                ' textoCalculo has three cases: DBNull and blank text each get their own fixed
                ' text, and only non-blank text goes through cambioSeparadorDec.
                If dr(QueryTexts.GetString(741581187)) Is DBNull.Value Then
                    textoCalculo = MessageTexts.GetString(741581149)
                ElseIf CStr(dr(ErrorTexts.GetString(741581072))).Trim.Length = 0 Then
                    textoCalculo = PromptTexts.GetString(741581147)
                Else
                    textoCalculo = CStr(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(MessageTexts.GetString(741581075)))))
                End If
                If dr(PromptTexts.GetString(741581209)) Is DBNull.Value Then
                    unidad = SqlTexts.GetString(741581131)
                Else
                    unidad = CStr(dr(LabelTexts.GetString(741581211)))
                End If
                If dr(SqlTexts.GetString(741581308)) Is DBNull.Value Then
                    textoNotas = QueryTexts.GetString(741581135)
                Else
                    ' The notes text is kept with two fixed replacements, applied in this order.
                    textoNotas = CStr(dr(QueryTexts.GetString(741581271))).Replace(CaptionTexts.GetString(741581231), QueryTexts.GetString(741581185))
                    textoNotas = textoNotas.Replace(ConfigTexts.GetString(741581231), MessageTexts.GetString(741581149))
                End If
                ' aplicaParametros receives this coeficiente. The variable is set again before the
                ' insert, and the value bound there is the one stored.
                coeficiente = ErrorTexts.GetString(741581156)
                If dr(MessageTexts.GetString(741581087)) Is DBNull.Value Then
                    cantidadTexto = LabelTexts.GetString(741581137)
                ElseIf IsNumeric(dr(CaptionTexts.GetString(741581102))) Then
                    cantidadTexto = CStr(DataLayer.DL_General.redondeo(CDec(DataLayer.DL_General.cambioSeparadorDec(CStr(dr(TitleTexts.GetString(741581075))))), -1))
                Else
                    cantidadTexto = CStr(dr(MiscTexts.GetString(741581215)))
                End If

                ' Besides the starting zero and the rounding below, only this call can change
                ' precio, importe and importeNeto before they are stored. The measure change flags
                ' worked out above are passed in here.
                DataLayer.DL_General.aplicaParametros(codArt, referencia, precioBase, textoCalculo, puntoMinimo, puntoMaximo, precio, importe, importeNeto, activo, cambioB, cambioA, cambioC, True, cantidadTexto, MessageTexts.GetString(741581141), coeficiente, codTipo, unidad, ErrorTexts.GetString(741581247), importeEspecial, incrementoEspecialMoneda, True, True)

                If dr(PromptTexts.GetString(741581056)) Is DBNull.Value Then
                    codigoA = SqlTexts.GetString(741581164)
                Else
                    codigoA = CStr(dr(LabelTexts.GetString(741581082)))
                End If
                If dr(SqlTexts.GetString(741581072)) Is DBNull.Value Then
                    codigoB = QueryTexts.GetString(741581146)
                Else
                    codigoB = CStr(dr(MiscTexts.GetString(741581076)))
                End If
                If dr(QueryTexts.GetString(741581212)) Is DBNull.Value Then
                    datoExtra2 = MessageTexts.GetString(741581149)
                Else
                    datoExtra2 = CStr(dr(ErrorTexts.GetString(741581242)))
                End If
                If dr(MessageTexts.GetString(741581099)) Is DBNull.Value Then
                    datoExtra1 = LabelTexts.GetString(741581137)
                Else
                    datoExtra1 = CStr(dr(CaptionTexts.GetString(741581083)))
                End If
                ' GetOrderNumber is called for each line with the current order id, after the
                ' lines of earlier iterations have been inserted.
                numeroOrden = CStr(GetOrderNumber(CInt(pedidoFabrica)))
                If dr(LabelTexts.GetString(741581209)) Is DBNull.Value Then
                    marcado = False
                Else
                    ' marcado goes through CStr and then CBool, so the column may hold text such
                    ' as "True" or a number; other text throws.
                    marcado = CBool(CStr(dr(ErrorTexts.GetString(741581243))))
                End If
                id_tratamiento_cristal = CInt(dr(ConfigTexts.GetString(741581072)))
                If dr(MiscTexts.GetString(741581212)) Is DBNull.Value Then
                    codigoExtra = ErrorTexts.GetString(741581146)
                Else
                    codigoExtra = dr(TitleTexts.GetString(741581119)).ToString.Trim
                End If
                coeficiente = MiscTexts.GetString(741581142)
                ' IIf evaluates both arguments, which only reads the column twice here. DBNull
                ' gives Nothing, and the image is then bound as DBNull below.
                imagenLinea = CType(IIf(dr(QueryTexts.GetString(741581210)) Is DBNull.Value, Nothing, dr(QueryTexts.GetString(741581210))), Byte())

                AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581227), OleDbType.Integer)).Value = pedidoFabrica
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581211), OleDbType.VarChar)).Value = datoLinea1
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581213), OleDbType.VarChar)).Value = codArt
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581207), OleDbType.Integer)).Value = numeroLinea
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581224), OleDbType.VarChar)).Value = referencia
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581200), OleDbType.VarChar)).Value = datoLinea4
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581201), OleDbType.VarChar)).Value = datoLinea5
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581213), OleDbType.VarChar)).Value = datoLinea6
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581208), OleDbType.VarChar)).Value = datoLinea7
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581210), OleDbType.VarChar)).Value = datoLinea8
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581191), OleDbType.LongVarChar)).Value = textoLargoLinea
                ' A blank measure text is stored as DBNull instead of a number, for each of the
                ' six measures.
                If medidaA.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581230), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581205), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaA)
                End If
                If medidaB.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581222), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581209), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaB)
                End If
                If medidaC.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ErrorTexts.GetString(741581241), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581231), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaC)
                End If
                If medidaAOriginal.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581202), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581223), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaAOriginal)
                End If
                If medidaBOriginal.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581206), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ErrorTexts.GetString(741581238), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaBOriginal)
                End If
                If medidaCOriginal.Trim.Length = 0 Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581228), OleDbType.Double)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581203), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(medidaCOriginal)
                End If

                ' The amounts pass through redondeo with AppData.gg_decimales_importes after
                ' aplicaParametros and before they are bound, so the rounded values are stored.
                ' puntoMinimo and puntoMaximo are not rounded.
                precio = DataLayer.DL_General.redondeo(CDec(precio), AppData.gg_decimales_importes)
                importe = DataLayer.DL_General.redondeo(CDec(importe), AppData.gg_decimales_importes)
                importeNeto = DataLayer.DL_General.redondeo(CDec(importeNeto), AppData.gg_decimales_importes)
                precioBase = DataLayer.DL_General.redondeo(CDec(precioBase), AppData.gg_decimales_importes)
                valorDoble1 = DataLayer.DL_General.redondeo(CDec(valorDoble1), AppData.gg_decimales_importes)
                valorDoble2 = DataLayer.DL_General.redondeo(CDec(valorDoble2), AppData.gg_decimales_importes)
                valorDoble3 = DataLayer.DL_General.redondeo(CDec(valorDoble3), AppData.gg_decimales_importes)

                ' The remaining insert parameters follow, still in placeholder order after the
                ' measures bound above.
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581207), OleDbType.Integer)).Value = codTipo
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581210), OleDbType.Integer)).Value = idAuxiliar
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MiscTexts.GetString(741581211), OleDbType.Integer)).Value = indicadorP
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ErrorTexts.GetString(741581236), OleDbType.Integer)).Value = indicadorE
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581224), OleDbType.Integer)).Value = indicadorM
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581221), OleDbType.Integer)).Value = CInt(idLinea)
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581225), OleDbType.Integer)).Value = idAuxiliar2
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581211), OleDbType.Boolean)).Value = activo
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581218), OleDbType.VarChar)).Value = datoLinea9
                ' Each amount is turned into text and passed through cambioSeparadorDec before it
                ' is bound as Double.
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581227), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(precio))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581211), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(importe))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581202), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(importeNeto))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581207), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(importeEspecial))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MiscTexts.GetString(741581209), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(precioBase))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581224), OleDbType.VarChar)).Value = DataLayer.DL_General.cambioSeparadorDec(textoCalculo)
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581226), OleDbType.VarChar)).Value = cantidadTexto
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581205), OleDbType.Integer)).Value = codigoA
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581227), OleDbType.Integer)).Value = codigoB
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581222), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(coeficiente)
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581217), OleDbType.VarChar)).Value = unidad
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581223), OleDbType.LongVarChar)).Value = textoNotas
                ' A missing image is bound as DBNull with size 0. Otherwise the size is the
                ' array's byte count.
                If imagenLinea Is Nothing Then
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581220), OleDbType.LongVarBinary, 0)).Value = DBNull.Value
                Else
                    AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581246), OleDbType.LongVarBinary, imagenLinea.Length)).Value = imagenLinea
                End If
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581200), OleDbType.VarChar)).Value = tipoMedida
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(QueryTexts.GetString(741581202), OleDbType.VarChar)).Value = textoMedidas
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581206), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(valorDoble1))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581222), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(valorDoble2))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581230), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(valorDoble3))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MiscTexts.GetString(741581207), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(puntoMinimo))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581219), OleDbType.Double)).Value = DataLayer.DL_General.cambioSeparadorDec(CStr(puntoMaximo))
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581207), OleDbType.VarChar)).Value = datoExtra2.Trim
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(TitleTexts.GetString(741581216), OleDbType.VarChar)).Value = datoExtra1
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581224), OleDbType.VarChar)).Value = datoLinea2
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(SqlTexts.GetString(741581231), OleDbType.Integer)).Value = numeroOrden
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(PromptTexts.GetString(741581225), OleDbType.Integer)).Value = marcado
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(LabelTexts.GetString(741581226), OleDbType.Integer)).Value = id_tratamiento_cristal
                AppData.CurrentCommand.Parameters.Add(New OleDbParameter(ConfigTexts.GetString(741581244), OleDbType.VarChar)).Value = codigoExtra
                ' Inserts the line under pedidoFabrica. Each line gets a fresh command, so no
                ' parameter carries over from the previous line.
                AppData.CurrentCommand.CommandText = LabelTexts.GetString(741581227)
                AppData.CurrentCommand.ExecuteNonQuery()
            Next

            ' The totals pass runs once per distinct order id, after every line of this run has
            ' been inserted.
            For Each idPedido In arr_pedidos
                ' Each text value is reset to its fixed starting value for every order, so nothing
                ' carries over from the previous order.
                parcialC = TitleTexts.GetString(741581166)
                parcialB = PromptTexts.GetString(741581133)
                parcialA = SqlTexts.GetString(741581164)
                nuevoC = QueryTexts.GetString(741581146)
                nuevoB = MessageTexts.GetString(741581141)
                nuevoA = LabelTexts.GetString(741581137)
                sumaA = MiscTexts.GetString(741581142)
                sumaB = ErrorTexts.GetString(741581156)
                dsLineasPedido = New DataSet
                AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                AppData.CurrentCommand.CommandText = ConfigTexts.GetString(741581243) & idPedido & LabelTexts.GetString(741581222)
                ' SingleRow makes the reader return at most one row. DBNull columns fall back to
                ' fixed texts.
                lector = AppData.CurrentCommand.ExecuteReader(CommandBehavior.SingleRow)
                If lector.Read Then
                    If lector(PromptTexts.GetString(741581220)) Is DBNull.Value Then
                        parcialC = SqlTexts.GetString(741581164)
                    Else
                        parcialC = CStr(lector(LabelTexts.GetString(741581223)))
                    End If
                    If lector(SqlTexts.GetString(741581099)) Is DBNull.Value Then
                        parcialB = QueryTexts.GetString(741581146)
                    Else
                        parcialB = CStr(lector(MiscTexts.GetString(741581205)))
                    End If
                    If lector(QueryTexts.GetString(741581230)) Is DBNull.Value Then
                        parcialA = MessageTexts.GetString(741581141)
                    Else
                        parcialA = CStr(lector(ErrorTexts.GetString(741581235)))
                    End If
                    lector.Close()
                End If
                ' The order totals start from their initial values, not the header's stored ones,
                ' and are kept as text between steps. The lines loop then adds each line's nuevoA
                ' and nuevoB. For example, lines of 20 and 30 add 150 to the starting
                ' value.
                sumaA = CStr(CDec(sumaA))
                sumaB = CStr(CDec(sumaB))

                ' The order's lines are loaded into a fresh DataSet, which stays disconnected, so
                ' the loop below can run readers and updates on the same connection while it
                ' iterates.
                AppData.gg_ad = New OleDbDataAdapter(PromptTexts.GetString(741581218) & idPedido & ErrorTexts.GetString(741581232), AppData.gg_cnLanneRix)
                AppData.gg_ad.Fill(dsLineasPedido, QueryTexts.GetString(741581078))
                For Each drLinea As DataRow In dsLineasPedido.Tables(ErrorTexts.GetString(741581117)).Rows
                    parcialC = TitleTexts.GetString(741581166)
                    parcialB = PromptTexts.GetString(741581133)
                    parcialA = SqlTexts.GetString(741581164)
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    ' Each stored line is looked up by the order id and one of the line's own
                    ' columns, with fixed-text fallbacks for null values.
                    AppData.CurrentCommand.CommandText = QueryTexts.GetString(741581231) & idPedido & MessageTexts.GetString(741581200) & drLinea(TitleTexts.GetString(741581068))
                    lector = AppData.CurrentCommand.ExecuteReader(CommandBehavior.SingleRow)
                    If lector.Read Then
                        If lector(MiscTexts.GetString(741581203)) Is DBNull.Value Then
                            parcialC = ErrorTexts.GetString(741581156)
                        Else
                            parcialC = CStr(lector(TitleTexts.GetString(741581244)))
                        End If
                        If lector(ErrorTexts.GetString(741581233)) Is DBNull.Value Then
                            parcialB = CaptionTexts.GetString(741581166)
                        Else
                            parcialB = CStr(lector(PromptTexts.GetString(741581216)))
                        End If
                        If lector(CaptionTexts.GetString(741581219)) Is DBNull.Value Then
                            parcialA = ConfigTexts.GetString(741581167)
                        Else
                            parcialA = CStr(lector(SqlTexts.GetString(741581227)))
                        End If
                        lector.Close()
                    End If
                    AppData.CurrentCommand = AppData.gg_cnLanneRix.CreateCommand
                    ' A second lookup, keyed by the order id and another column of the line,
                    ' supplies nuevoA, nuevoB and nuevoC, with fixed-text fallbacks for DBNull. If
                    ' it returns no row, the values left by the previous line, or the order's
                    ' starting values, are used.
                    AppData.CurrentCommand.CommandText = MessageTexts.GetString(741581230) & idPedido & LabelTexts.GetString(741581221) & drLinea(PromptTexts.GetString(741581246))
                    lector = AppData.CurrentCommand.ExecuteReader(CommandBehavior.SingleRow)
                    If lector.Read Then
                        If lector(ErrorTexts.GetString(741581083)) Is DBNull.Value Then
                            nuevoC = CaptionTexts.GetString(741581166)
                        Else
                            nuevoC = CStr(lector(PromptTexts.GetString(741581257)))
                        End If
                        If lector(CaptionTexts.GetString(741581163)) Is DBNull.Value Then
                            nuevoB = ConfigTexts.GetString(741581167)
                        Else
                            nuevoB = CStr(lector(SqlTexts.GetString(741581073)))
                        End If
                        If lector(ConfigTexts.GetString(741581087)) Is DBNull.Value Then
                            nuevoA = TitleTexts.GetString(741581166)
                        Else
                            nuevoA = CStr(lector(QueryTexts.GetString(741581091)))
                        End If
                        lector.Close()
                    End If
                    ' sumaA and sumaB build up as text through Decimal. Starting from 5, lines
                    ' whose nuevoA are 20 and 30 take sumaA to 25 and then 55. Non-numeric text
                    ' makes CDec throw, which ends the run through the outer Catch.
                    sumaA = CStr(CDec(sumaA) + CDec(nuevoA))
                    sumaB = CStr(CDec(sumaB) + CDec(nuevoB))
                    ' The partial values written back to the line are the lookup results just
                    ' summed, normalised through Decimal.
                    parcialA = CStr(CDec(nuevoA))
                    parcialB = CStr(CDec(nuevoB))
                    parcialC = CStr(CDec(nuevoC))
                    ' cmdLinea binds three Double parameters in placeholder order, and its command
                    ' text has the value of one of the line's columns appended to it.
                    cmdLinea = AppData.gg_cnLanneRix.CreateCommand
                    cmdLinea.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581226), OleDbType.Double)).Value = parcialC
                    cmdLinea.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581224), OleDbType.Double)).Value = parcialB
                    cmdLinea.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581225), OleDbType.Double)).Value = parcialA
                    cmdLinea.CommandText = ConfigTexts.GetString(741581236) & drLinea(TitleTexts.GetString(741581085))
                    cmdLinea.ExecuteNonQuery()
                Next
                ' This update binds sumaB, then sumaA, then the order id. Because OleDb binds by
                ' position, swapping the Add calls would swap the values written.
                cmdTotales = AppData.gg_cnLanneRix.CreateCommand
                cmdTotales.Parameters.Add(New OleDbParameter(MessageTexts.GetString(741581222), OleDbType.VarChar)).Value = sumaB
                cmdTotales.Parameters.Add(New OleDbParameter(MiscTexts.GetString(741581230), OleDbType.VarChar)).Value = sumaA
                cmdTotales.Parameters.Add(New OleDbParameter(CaptionTexts.GetString(741581246), OleDbType.Integer)).Value = idPedido
                cmdTotales.CommandText = CaptionTexts.GetString(741581247)
                cmdTotales.ExecuteNonQuery()
            Next

            ' When the search button's Tag holds this text, the order list grows by 120 pixels and
            ' the filter moves to the second option. The handler is removed while Checked changes,
            ' so OnOrderFilterChanged does not run for it, and is then added back.
            If SearchButton.Tag = QueryTexts.GetString(741581226) Then
                ItemList.Height += 120
                SearchButton.Text = LabelTexts.GetString(741581219)
                RemoveHandler SecondOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
                SecondOptionRadio.Checked = True
                AddHandler SecondOptionRadio.CheckedChanged, AddressOf OnOrderFilterChanged
            End If
            ' The order list is reloaded for this budget in both modes, so the new orders appear
            ' even when no message is shown.
            cargarPedidosFabrica(CStr(g_id_presupuesto), CaptionTexts.GetString(741581244))
            ' Only in interactive mode is the final message shown and the view switched to the tab
            ' at index 2.
            If mostrarMensajes Then
                DataLayer.DL_General.Msg(ErrorTexts.GetString(741580874), SqlTexts.GetString(741581220), DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, MiscTexts.GetString(741581125), 0, True)
                MainTabs.SelectedIndex = 2
            End If
        Catch ex As Exception
            ' Every exception is logged with the failing method's name and the full exception
            ' text, then swallowed, so the caller is not told. Rows written before the failure
            ' stay in the database.
            DataLayer.DL_General.escribirFicheroLog(PromptTexts.GetString(741581127) & ex.TargetSite.Name & SqlTexts.GetString(741581130) & ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
