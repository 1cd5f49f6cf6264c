' Prices one component group for a code and type. It resolves the group id, loads the group's
' finish rows and folds consecutive rows that share a catalog id into CatalogItem entries. It then
' prices each entry and, when a sketch exists, the group as a whole, and returns the combined
' figure. Along the way it adds one auto-sized column per counted row to GridLayoutPanel and hands
' the built list to _currentEntity, whose Cumulative flag decides how item prices combine. When
' g_posiciones is not blank, it and g_style supply the position keys and values instead of per-row
' database lookups.
Imports System.Data.OleDb
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

    ''' <summary>
    ''' Returns -1 when no group matches the code and type, and 0 when any step throws (the
    ''' exception is logged). Otherwise it returns the group price, possibly plus the summed item
    ''' prices. On the -1 path p_medidas is left as the caller passed it.
    ''' </summary>
    Function precioGrupoCompo(ByVal p_codigo As String, ByVal p_tipo As Integer, ByRef p_medidas As String) As Double
        Dim precioFinal2 As Double = 0
        Dim precioFinal As Double = 0
        Dim precio As Double = 0
        Dim isCombinable As Boolean = False
        Dim contColsOf As Integer = 0
        Dim valorCombo As String = gc_STR
        Dim acero As Boolean = False

        Try
            Dim cmAux As OleDbCommand = gg_cnCatalogo.CreateCommand

            ' One trailing dollar sign is dropped before the lookup, so "AB12$" and "AB12" resolve
            ' to the same group.
            If p_codigo.EndsWith(Chr(36)) Then
                p_codigo = p_codigo.Substring(0, p_codigo.Length - 1)
            End If
            ' The code is bound as an OleDb positional parameter, while p_tipo is an Integer and
            ' so adds only digits to the text.
            cmAux.CommandText = "SELECT codigo_grupo_compo FROM grupos_componentes WHERE codigo=?" & " AND tipo=" & p_tipo
            cmAux.Parameters.AddWithValue("@codigo", p_codigo)

            Dim grupoCompoID As Object = cmAux.ExecuteScalar

            ' ExecuteScalar yields Nothing when no row matches, and that is the only case reported
            ' as -1.
            If grupoCompoID Is Nothing Then
                Return -1
            End If

            ' Read once here and used only at the end, where it decides whether item prices are
            ' added to a nonzero group price.
            isCombinable = _currentEntity.Cumulative()

            Dim acabadoRow As Acabados = Nothing
            Dim contColsCombi As Integer = 0

            Dim das As OleDbDataAdapter

            ' acero records the outcome of the column check; when it is True, rows flagged
            ' catalogo_combinable are skipped in the loop below.
            If DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "", "") Then
                das = New OleDbDataAdapter("" & grupoCompoID & "" & "", gg_cnCatalogo)
                acero = True
            Else
                das = New OleDbDataAdapter("" & grupoCompoID & "" & "", gg_cnCatalogo)
                acero = False
            End If

            Dim dsAux As New DataSet
            das.Fill(dsAux, gc_TABLA_ACABADOS)

            ' Holds the catalog id of the item being built; -1 means none yet, so the first
            ' counted row always opens a new item.
            Dim contFila2 As Integer = -1
            Dim listaComboAuxPos As New ArrayList
            Dim arrayPosiciones As SortedList = Nothing
            Dim ArrayVariosAcabCombinaciones As ArrayList = Nothing
            Dim si As New ArrayList
            Dim xs As New ArrayList
            Dim posi As Integer = 1
            Dim ij As Integer = 0
            ' Receives one key per two-field pair in g_posiciones, in order, and is indexed by
            ' contColsCombi so the n-th counted row uses the n-th pair.
            Dim valoresPosiciones As New ArrayList

            ' g_posiciones is split on "$", then spaces, then "|", and only two-field pieces
            ' count. Each number is raised by one and the two are joined with gc_STR, so "0|2 1|3"
            ' yields keys built from 1 and 3, then 2 and 4. A field CDbl cannot convert ends in
            ' the catch with a price of 0.
            For Each vpos As String In g_posiciones.Split("$")
                For Each vpos2 As String In vpos.Trim.Split(" ")
                    Dim camp() As String = vpos2.Trim.Split("|")
                    If camp.Length = 2 Then
                        valoresPosiciones.Add((CDbl(camp(0)) + 1) & gc_STR & (CDbl(camp(1)) + 1))
                    End If
                Next
            Next

            Dim pref As String

            For Each rw As DataRow In dsAux.Tables(gc_TABLA_ACABADOS).Rows

                ' The empty Then skips combinable rows only when acero is set, and rows with
                ' ajuste_descuento are skipped next; skipped rows advance neither contColsOf nor
                ' contColsCombi.
                If acero AndAlso rw.Item("catalogo_combinable") Then
                Else

                    If rw.Item("ajuste_descuento") Then
                        Continue For
                    End If

                    ' ColumnCount is set from the rows counted so far, so the first counted row
                    ' makes it 1, the second 2, and so on.
                    GridLayoutPanel.ColumnCount = contColsOf + 1

                    GridLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))

                    ' Chooses the table that translates the row label: positions with the
                    ' description when the reference description has text, references when it is
                    ' an empty string, combination types when the item is Nothing, and positions
                    ' keyed by the combination code when it is DBNull.
                    If Not (rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA) Is DBNull.Value) Then

                        If Not rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA) Is Nothing Then

                            If rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA).ToString.Length > 0 Then

                                valorCombo = DataLayer.DL_General.traducir(gc_TABLA_POSICIONES, rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA), rw.Item(gc_DESCRIPCION), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_CARACTER_TRADUCCION_DESCRIPCION_REFERENCIA)

                            Else
                                valorCombo = DataLayer.DL_General.traducir(gc_TABLA_REFERENCIAS, rw.Item(gc_CAMPO_ID_REFERENCIA), rw.Item(gc_CODIGO), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_CARACTER_TRADUCCION_DESCRIPCION)
                            End If

                        Else
                            valorCombo = DataLayer.DL_General.traducir(gc_TABLA_TIPOS_COMBINACION, rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA), rw.Item(gc_CODIGO_COMBINACION), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_CARACTER_TRADUCCION_CODIGO_COMBINACION)

                        End If


                    Else

                        valorCombo = DataLayer.DL_General.traducir(gc_TABLA_POSICIONES, rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA), rw.Item(gc_CODIGO_COMBINACION), gg_cnCatalogo, gg_idiomaBBDDPreferencias & gc_CARACTER_TRADUCCION_DESCRIPCION_REFERENCIA)
                    End If


                    contColsOf = contColsOf + 1

                    ' Rows merge only while consecutive rows share a catalog id. The first row and
                    ' every change of id open a new Acabados and CatalogItem, and a repeated id
                    ' appends to the current one. For example, ids 5, 5, 7, 5 give three items.
                    If contFila2 = -1 Then

                        contFila2 = rw.Item(gc_CAMPO_ID_CATALOGO)

                        Dim rwArray As New ArrayList

                        rwArray.Add(rw.Item(gc_CODIGO) & "" & valorCombo)

                        acabadoRow = New Acabados(rw.Item(gc_CAMPO_ID_ACABADO))
                        acabadoRow.setListaFila(rwArray)
                        acabadoRow.setCampoDescRef(rw.Item(gc_DESCRIPCION_REFERENCIA))
                        acabadoRow.setAlias(rw.Item(gc_CAMPO_ALIAS))

                        ' The combination code comes from gc_INCREMENTAR unless that field is
                        ' DBNull, or unless the description is empty, in which case the
                        ' description reference is used.
                        If Not rw.Item(gc_INCREMENTAR) Is DBNull.Value Then
                            If Not rw.Item(gc_CAMPO_DESCRIPCION) Is Nothing Then
                                If rw.Item(gc_DESCRIPCION).ToString.Length > 0 Then
                                    acabadoRow.setCodigoCombinacion(rw.Item(gc_INCREMENTAR))
                                Else
                                    acabadoRow.setCodigoCombinacion(rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA))
                                End If
                            Else
                                acabadoRow.setCodigoCombinacion(rw.Item(gc_INCREMENTAR))
                            End If

                        Else
                            acabadoRow.setCodigoCombinacion(rw.Item(gc_CODIGO_COMBINACION))
                        End If

                        ' The translated preference text becomes both codes of the finish and,
                        ' upper-cased, the label of the CatalogItem.
                        pref = DataLayer.DL_General.traducir(gc_TABLA_PREFERENCIAS, rw.Item(gc_CAMPO_ID_COLOR), rw.Item(gc_CAMPO_DESCRIPCION_CODIGO), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                        acabadoRow.setCodigo(pref)
                        acabadoRow.setCodigoCombinacion2(pref)


                        ' With g_posiciones set, the finish gets a single position keyed by this
                        ' row's pair and valued by the matching word of g_style. The g_style items
                        ' are joined with spaces and split again, so an item that contains a space
                        ' shifts every later index.
                        If g_posiciones.Trim.Length > 0 Then

                            arrayPosiciones = New SortedList
                            ' The index is the current counted row. When valoresPosiciones is
                            ' shorter than that, the ArrayList throws and the price becomes 0.
                            Dim d() As String = valoresPosiciones(contColsCombi).Split("|")
                            Dim cambio As String = gc_STR

                            For Each kg As String In g_style
                                cambio = cambio & gc_SPACE & kg
                            Next

                            Dim d2() As String = cambio.Trim.Split(" ")
                            arrayPosiciones.Add(valoresPosiciones(contColsCombi), d2(contColsCombi))

                            acabadoRow.listaCodigoPosiciones(arrayPosiciones)


                        Else

                            Dim dtb2 As New DataSet
                            Dim combi As OleDbDataAdapter = New OleDbDataAdapter("SELECT nombre_combinacion, codigo FROM tipos_combinacion WHERE codigo_combinacion=" & rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA) & " ORDER BY codigo", gg_cnCatalogo)
                            combi.Fill(dtb2, gc_TABLA_TIPOS_COMBINACION)

                            ' Each combination row gets a fresh one-entry SortedList keyed on
                            ' posi, which is reset to 1 each time. ij keeps counting across all
                            ' rows of the call, so the indexes written into the list strings never
                            ' repeat.
                            For Each rwComb As DataRow In dtb2.Tables(gc_TABLA_TIPOS_COMBINACION).Rows

                                acabadoRow.setCodigoRef(rwComb.Item(gc_CODIGO))
                                acabadoRow.setDescRef(rwComb.Item(gc_NOMBRE_COMBINACION))

                                posi = 1
                                arrayPosiciones = New SortedList

                                arrayPosiciones.Add(posi & gc_PUNTO, CStr(rwComb.Item(gc_CODIGO)))
                                si.Add(posi & gc_GUION)
                                acabadoRow.listaCodigoPosiciones(arrayPosiciones)

                                ArrayVariosAcabCombinaciones = New ArrayList

                                ArrayVariosAcabCombinaciones.Add((ij & gc_PUNTO_COMA) & rwComb.Item(gc_DESCRIPCION))
                                xs.Add(ij & gc_PUNTO_COMA_2)
                                acabadoRow.ListaVariosAcabadoCombinaciones(ArrayVariosAcabCombinaciones)


                                posi = posi + 1
                                ij = ij + 1

                            Next
                        End If

                        ' The first item is keyed by color id and reference code; items opened on
                        ' a later change of catalog id use the client reference fields instead.
                        listaComboAuxPos.Add(New CatalogItem(rw.Item(gc_CAMPO_ID_COLOR), rw.Item(gc_CODIGO_REFERENCIA), pref.ToUpper(), acabadoRow, rw.Item(gc_PRECIO_CAMBIO)))

                    ElseIf contFila2 <> rw.Item(gc_CAMPO_ID_CATALOGO) Then

                        Dim rwArray As New ArrayList

                        rwArray.Add(rw.Item(gc_CODIGO) & gc_HORIZONTAL_TABULATOR & valorCombo)

                        ' A new catalog id starts its finish from the reference id, whereas the
                        ' first item starts from the finish id.
                        acabadoRow = New Acabados(rw.Item(gc_CAMPO_ID_REFERENCIA))
                        acabadoRow.setListaFila(rwArray)
                        acabadoRow.setCampoDescRef(rw.Item(gc_DESCRIPCION_REFERENCIA))
                        acabadoRow.setAlias(rw.Item(gc_CAMPO_ALIAS))

                        pref = DataLayer.DL_General.traducir(gc_TABLA_PREFERENCIAS, rw.Item(gc_CAMPO_ID_COLOR), rw.Item(gc_CAMPO_DESCRIPCION_CODIGO), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                        acabadoRow.setCodigo(pref)
                        acabadoRow.setCodigoCombinacion2(pref)

                        ' When the description is DBNull, the catalog id itself becomes the
                        ' combination code; otherwise the description or the client reference
                        ' field is used.
                        If Not rw.Item(gc_CAMPO_DESCRIPCION) Is DBNull.Value Then
                            If Not rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA) Is Nothing Then
                                If rw.Item(gc_DESCRIPCION).ToString.Length > 0 Then
                                    acabadoRow.setCodigoCombinacion(rw.Item(gc_CAMPO_DESCRIPCION))
                                Else
                                    acabadoRow.setCodigoCombinacion(rw.Item(gc_CAMPO_REFERENCIA_CLIENTE))
                                End If
                            Else
                                acabadoRow.setCodigoCombinacion(rw.Item(gc_DESCRIPCION))
                            End If
                        Else
                            acabadoRow.setCodigoCombinacion(rw.Item(gc_CAMPO_ID_CATALOGO))
                        End If


                        If g_posiciones.Trim.Length > 0 Then

                            arrayPosiciones = New SortedList

                            Dim cambio2 As String = gc_STR

                            For Each kg As String In g_style
                                cambio2 = cambio2 & gc_SPACE & kg
                            Next

                            Dim d2() As String = cambio2.Trim.Split(" ")

                            arrayPosiciones.Add(valoresPosiciones(contColsCombi), d2(contColsCombi))

                            acabadoRow.listaCodigoPosiciones(arrayPosiciones)

                        Else
                            Dim dtb2 As New DataSet
                            ' Lists the references whose codigo_grupo_compo equals this row's
                            ' reference id, ordered by code, each producing one position and one
                            ' combination entry.
                            Dim combi As OleDbDataAdapter = New OleDbDataAdapter("SELECT nombre_referencia, codigo FROM referencias WHERE codigo_grupo_compo=" & rw.Item(gc_CAMPO_ID_REFERENCIA) & " ORDER BY codigo", gg_cnCatalogo)
                            combi.Fill(dtb2, gc_TABLA_REFERENCIAS)

                            For Each rwComb As DataRow In dtb2.Tables(gc_TABLA_REFERENCIAS).Rows

                                acabadoRow.setCodigoRef(rwComb.Item(gc_CODIGO))
                                acabadoRow.setDescRef(rwComb.Item(gc_NOMBRE_REFERENCIA))

                                posi = 1
                                arrayPosiciones = New SortedList

                                arrayPosiciones.Add(posi & gc_PUNTO, CStr(rwComb.Item(gc_CODIGO)))
                                si.Add(posi & gc_GUION)
                                acabadoRow.listaCodigoPosiciones(arrayPosiciones)


                                ArrayVariosAcabCombinaciones = New ArrayList

                                ArrayVariosAcabCombinaciones.Add(gc_PUNTO_COMA & rwComb.Item(gc_NOMBRE_REFERENCIA))
                                xs.Add(ij & gc_PUNTO_COMA)
                                acabadoRow.ListaVariosAcabadoCombinaciones(ArrayVariosAcabCombinaciones)


                                posi = posi + 1
                                ij = ij + 1

                            Next
                        End If


                        listaComboAuxPos.Add(New CatalogItem(rw.Item(gc_CAMPO_REFERENCIA_CLIENTE), rw.Item(gc_REFERENCIA_CLIENTE), pref.ToUpper(), acabadoRow, rw.Item(gc_PRECIO_CAMBIO)))
                        contFila2 = rw.Item(gc_CAMPO_ID_CATALOGO)

                    Else

                        ' The row repeats the previous catalog id, so its description reference
                        ' and label are appended to the current finish's list and no item is
                        ' created.
                        Dim ArrayVariosAcabCombinaciones2 As ArrayList = acabadoRow.Finishes()

                        ArrayVariosAcabCombinaciones2.Add(rw.Item(gc_CAMPO_DESCRIPCION_REFERENCIA) & gc_PUNTO & valorCombo)
                        acabadoRow.setListaFila(ArrayVariosAcabCombinaciones2)

                        If g_posiciones.Trim.Length > 0 Then
                            ' Adds to the SortedList left by the item's last build with an empty
                            ' value. A key already present makes Add throw, and the catch then
                            ' returns 0 for the whole group.
                            arrayPosiciones.Add(valoresPosiciones(contColsCombi), gc_STR)
                            acabadoRow.listaCodigoPosiciones(arrayPosiciones)

                        Else

                            Dim dtb2 As New DataSet
                            Dim combi As OleDbDataAdapter = New OleDbDataAdapter("SELECT nombre_referencia, codigo FROM referencias WHERE codigo_grupo_compo=" & rw.Item(gc_CAMPO_ID_REFERENCIA) & " ORDER BY codigo", gg_cnCatalogo)
                            combi.Fill(dtb2, gc_TABLA_REFERENCIAS)

                            For Each rwComb As DataRow In dtb2.Tables(gc_TABLA_REFERENCIAS).Rows

                                acabadoRow.setCodigoRef(rwComb.Item(gc_CODIGO))
                                acabadoRow.setDescRef(rwComb.Item(gc_NOMBRE_REFERENCIA))

                                ' posi continues from the value the previous row left, so these
                                ' keys follow the earlier ones in the same SortedList.
                                arrayPosiciones.Add(posi & gc_PUNTO, CStr(rwComb.Item(gc_CODIGO)))
                                si.Add(posi & gc_GUION)
                                acabadoRow.listaCodigoPosiciones(arrayPosiciones)


                                ArrayVariosAcabCombinaciones.Add(gc_PUNTO_COMA & rwComb.Item(gc_DESCRIPCION))
                                xs.Add(posi & gc_PUNTO_COMA_2)
                                acabadoRow.ListaVariosAcabadoCombinaciones(ArrayVariosAcabCombinaciones)

                                posi = posi + 1
                                ij = ij + 1
                            Next
                        End If

                    End If

                    ' Advances only for rows that passed both filters, which keeps it aligned with
                    ' valoresPosiciones.
                    contColsCombi = contColsCombi + 1

                End If

            Next


            Dim previsual As Boolean = False

            CurrentCommand = gg_cnCatalogo.CreateCommand()

            ' A sketch row for the group enables group-level pricing. The returned codigo is
            ' converted to Boolean, so a value that converts to False leaves previsual off.
            CurrentCommand.CommandText = "SELECT codigo FROM grupos_componentes_bocetos WHERE codigo_grupo_compo=" & grupoCompoID

            Dim codigoBoceto As Object = CurrentCommand.ExecuteScalar

            If Not codigoBoceto Is Nothing Then

                previsual = codigoBoceto

            End If

            If previsual Then

                Dim array_posiciones As New ArrayList

                ' Each finish entry contributes its second "|" field, then gc_PARENTESIS_ABRIR,
                ' then the finish code. An entry without "|" makes the index throw and the group
                ' price becomes 0.
                For Each fila As CatalogItem In listaComboAuxPos

                    For Each elemento As String In fila.Finishes().Finishes()

                        array_posiciones.Add(elemento.Split("|")(1) & gc_PARENTESIS_ABRIR & fila.Finishes().Code())

                    Next

                Next

                ' Item extras are appended after the parsed position pairs, so the group price
                ' call sees both.
                For Each fila As CatalogItem In listaComboAuxPos

                    For Each elemento As String In fila.Finishes().Extras()

                        valoresPosiciones.Add(elemento)

                    Next

                Next

                Dim medidas As String = gc_STR
                Dim codigos As String = gc_STR
                Dim ordenCodigos As String = gc_STR

                LoadLanneRixData(grupoCompoID, "", medidas, codigos, ordenCodigos)

                ' p_medidas receives medidas, then gc_SALTO_LINEA, then codigos immediately
                ' followed by ordenCodigos.
                p_medidas = medidas & gc_SALTO_LINEA & codigos & "" & ordenCodigos

                Dim arrayCat As New ArrayList
                Dim desuentoComboD As ArrayList = Nothing

                precioFinal2 = DataLayer.DL_General.obtenerPrecio(grupoCompoID, p_codigo, gc_STR, "is_sample", p_tipo, valoresPosiciones, array_posiciones, medidas, ordenCodigos, codigos, cmAux, desuentoComboD, g_catalogoDLS, arrayCat)

            Else
                ' Without a sketch, the group price stays 0 and only item prices count. The
                ' strings start from constants, and codigos and medidas are passed to
                ' LoadLanneRixData in swapped order compared with the sketch branch.
                Dim codigos As String = gc_CAMPO_CATALOGO
                Dim medidas As String = gc_UNTITLED
                Dim ordenCodigos As String = gc_COMBINACION

                LoadLanneRixData(grupoCompoID, "", codigos, medidas, ordenCodigos)

                p_medidas = codigos & gc_HORIZONTAL_TABULATOR & medidas & gc_SALTO_LINEA & ordenCodigos

                precioFinal2 = 0

            End If


            ' Each item is priced on its own with type 2, using its finish codes and extras, its
            ' own LoadLanneRixData strings and its Name as code. The price is stored on the item
            ' and its finish, quantity is reset to 0 and the price is added to precioFinal.
            For Each fila As CatalogItem In listaComboAuxPos

                ' Replaced for every item, so neither the group-level keys nor another item's
                ' extras carry over.
                valoresPosiciones = New ArrayList
                Dim listaPosicionesFila As New ArrayList

                For Each elemento As String In fila.Finishes().Finishes()

                    ' Adds the finish's group and code once per finish element, so the list length
                    ' matches the number of elements.
                    listaPosicionesFila.Add(fila.Finishes().Group() & gc_STR & fila.Finishes().Code())

                Next

                For Each elemento As String In fila.Finishes().Extras()

                    valoresPosiciones.Add(elemento)

                Next

                Dim medidasFila As String = ""
                Dim codigosFila As String = ""
                Dim ordenCodigosFila As String = ""

                LoadLanneRixData(fila.Code(), "", medidasFila, codigosFila, ordenCodigosFila)

                Dim arrayPrecio As New ArrayList
                Dim descuentos As ArrayList = Nothing
                Dim codigoFila As String = fila.Name()

                ' codigoFila is read again after this call and stored as the item's description
                ' reference and finish name.
                precio = DataLayer.DL_General.obtenerPrecio(fila.Code(), codigoFila, fila.Description, "", 2, valoresPosiciones, listaPosicionesFila, medidasFila, ordenCodigosFila, codigosFila, cmAux, descuentos, g_catalogoDLS, arrayPrecio)

                fila.setDescRef(codigoFila)
                fila.Finishes().setNombre(codigoFila)
                fila.Finishes().setCodigo(fila.Description)
                ' The plain description has already been copied into the finish code; only the
                ' item's own Description gains the DisplayName prefix.
                fila.Description = fila.DisplayName & gc_SPACE & fila.Description
                fila.Finishes().setPrecio(precio)
                fila.Finishes().setCodigos(DataLayer.DL_General.cambioSeparadorDec(codigosFila))
                fila.Finishes().setOrdenCodigos(DataLayer.DL_General.cambioSeparadorDec(ordenCodigosFila))
                fila.Finishes().setMedidas(DataLayer.DL_General.cambioSeparadorDec(medidasFila))

                fila.setPrecioFinal(precio)
                fila.setCantidad(0)

                precioFinal += precio

            Next


            ' Item prices are added when the group price is 0 or the entity is cumulative. With a
            ' group price of 120 and items of 30 and 45, the result is 195 if cumulative, 120 if
            ' not, and 75 when the group price is 0.
            If precioFinal2 = 0 Or isCombinable Then
                precioFinal2 = precioFinal2 + precioFinal
            End If

            ' The item list reaches the entity only when every earlier step succeeded; after an
            ' exception nothing is added.
            _currentEntity.Details().Add(listaComboAuxPos)

            precioGrupoCompo = precioFinal2


        Catch ex As Exception
            'si hay algún error se guarda en el log y se asigna el precio 0 al compuesto
            DataLayer.DL_General.escribirFicheroLog(gc_Error & ex.TargetSite.Name & ": " & ex.ToString())
            precioGrupoCompo = 0
        End Try

    End Function


End Class
End Namespace
