' Handles a click on one finish option tile: it highlights that tile and copies its image, label
' and position onto the entity row being edited. It then works out which entity rows stay visible
' through recuperarCondicionados and saves the choices to lineas_detalle and detalle_catalogo on
' gg_cnLanneRix. When exactly one catalog file matches the element's manufacturer and catalog
' codes, it reprices through obtenerPrecio and writes the price into gg_ldElementos and its row.
' It ends by refreshing totals and reloading gg_dsLineasDetalle, and any exception is logged, not
' rethrown. ClearFinishPanels hides the option container and empties it.
Imports System.Data.OleDb
Imports System.IO
Imports DataLayer
Imports DataLayer.DL_UtilBBDD
Imports App.Text

Namespace nspaceLannerix.Lannerix
    Partial Public Class Lannerix
        Inherits Form

#Region "DECLARACION VARIABLES GLOBALES LOCALES"
#End Region

        ''' <summary>
        ''' The click may come from the tile itself or from its PictureBox or Label, so the tile is
        ''' resolved first. FinishesPanel.Tag must hold the panelAcabadoEntidad being edited,
        ''' because its m_indice picks which entity row gets the choice.
        ''' </summary>
        Private Sub OnFinishPanelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' price stays a String, and the arithmetic further down relies on Visual Basic
            ' converting it to a number implicitly, so obtenerPrecio must return something numeric
            ' once passed through CStr.
            Dim price As String = "0"
            Dim elementsList As New ArrayList
            Dim finishesList As New ArrayList
            Dim nameParts() As String = Nothing
            Dim thumbImage As Image = Nothing
            Dim imageStream As IO.MemoryStream = Nothing
            Dim entityPanel As panelAcabadoEntidad
            Dim finishPanel As PanelAcabado
            Dim thumbBytes As Byte() = Nothing
            Dim panelName As String
            Dim priceDetails As ArrayList
            Dim description As String = ""
            Dim hasOriginalFinishes As Boolean = False
            Dim catalogCommand As OleDbCommand
            Try
                ' The presupuestoAcabados lookup further down only runs when comprobarColumnasBBDD
                ' reports a ref_original column in that table.
                If comprobarColumnasBBDD(gg_cnCatalogo, "presupuestoAcabados", "ref_original") Then
                    hasOriginalFinishes = True
                End If
                elementsList = New ArrayList
                finishesList = New ArrayList
                ' Called before any tile or entity row is changed.
                guardarFilasStyle()
                ' The match is on the exact type name, so a subclass of PictureBox or Label falls
                ' through to the Else branch and is treated as the tile itself.
                Dim senderType As String = sender.GetType.Name
                If senderType = "PictureBox" Then
                    finishPanel = CType(sender, PictureBox).Parent
                ElseIf senderType = "Label" Then
                    finishPanel = CType(sender, Label).Parent
                Else
                    finishPanel = sender
                End If
                ' Resets the first highlighted tile it finds and stops there, so this relies on at
                ' most one tile being FixedSingle. If the clicked tile was already selected, it is
                ' reset here and highlighted again just below.
                For Each optionPanel As PanelAcabado In FinishesPanel.Controls
                    If optionPanel.BorderStyle = BorderStyle.FixedSingle Then
                        optionPanel.BackColor = Color.LightGray
                        optionPanel.BorderStyle = BorderStyle.None
                        optionPanel.Refresh()
                        Exit For
                    End If
                Next
                finishPanel.BackColor = Color.DarkGray
                finishPanel.BorderStyle = BorderStyle.FixedSingle
                finishPanel.Refresh()
                panelName = finishPanel.Name
                ' The tile name is split on "|" for nameParts.
                nameParts = panelName.Split("|"c)
                entityPanel = FinishesPanel.Tag
                Dim hasOriginalRef As Boolean = comprobarColumnasBBDD(gg_cnCatalogo, "ref", "ref_original")
                Dim refTable As DataTable = Nothing
                Dim refList As ArrayList = Nothing
                Dim styleList As ArrayList = Nothing

                'Desactivo los condicionados
                If gg_ldElementos IsNot Nothing Then
                    Dim finishData(,) As String = Nothing
                    Dim finishStyles As New ArrayList
                    Dim styleText As String = ""
                    Dim visibleElements As New ArrayList
                    Dim visibleFinishes As New ArrayList
                    Dim index As Integer = 0
                    Dim positionsText As String = ""
                    Dim finishesText As String = ""
                    Dim positionKeys As New ArrayList
                    Dim partFinishPairs As New ArrayList
                    Dim partNames As New ArrayList
                    Dim finishNames As New ArrayList
                    For Each entityControl As panelAcabadoEntidad In EntityFinishesPanel.Controls
                        ' finishData is a 2-row matrix, with row 0 holding ide_acabado and row 1
                        ' holding tipo_acabado, and one column per entity control. ReDim Preserve
                        ' may only grow the last dimension, which is the one grown here. At index
                        ' 2 the array becomes 2 by 3.
                        ReDim Preserve finishData(1, index)
                        'Busco y desactivo los condicionados
                        If entityPanel.m_indice = index Then
                            Dim isActive As Boolean = False
                            'Miro si esta activado
                            If hasOriginalFinishes Then
                                ' order defaults to "1" when no presupuestoAcabados row is found.
                                Dim order As Object = "1"
                                Dim isSelected As Boolean = False
                                catalogCommand = gg_cnCatalogo.CreateCommand
                                catalogCommand.CommandText = "SELECT * FROM presupuestoAcabados WHERE id=" & entityPanel.m_ide_acabado
                                Using reader As OleDbDataReader = catalogCommand.ExecuteReader(CommandBehavior.SingleRow)
                                If reader.Read Then
                                    order = reader.Item("orden")
                                    ' A null ref_original means the row is treated as not active.
                                    ' Otherwise activo_original decides.
                                    If reader.Item("ref_original") Is DBNull.Value Then
                                        isActive = False
                                    Else
                                        isActive = reader.Item("activo_original")
                                    End If
                                    reader.Close()
                                End If
                                End Using
                                ' When the stored orden is numeric and equals the clicked tile's
                                ' m_posicion_opcion, the line becomes the default and the row is
                                ' flagged m_primero_oculto. For example, orden 3 with tile
                                ' position 3 sets es_default=1. The visibility pass below then
                                ' hides that row.
                                If isActive Then
                                    If Not IsDBNull(order) AndAlso order IsNot Nothing Then
                                        If IsNumeric(order) Then
                                            If CInt(order) = finishPanel.m_posicion_opcion Then
                                                isSelected = True
                                            End If
                                        End If
                                    End If
                                    Dim lineCommand As OleDbCommand = gg_cnLanneRix.CreateCommand
                                    If isSelected Then
                                        lineCommand.CommandText = "UPDATE lineas_detalle set es_default=1 WHERE id=" & entityPanel.m_id_linea_detalle_acabado
                                        lineCommand.ExecuteNonQuery()
                                        entityPanel.m_primero_oculto = True
                                    Else
                                        lineCommand.CommandText = "UPDATE lineas_detalle set es_default=0 WHERE id=" & entityPanel.m_id_linea_detalle_acabado
                                        lineCommand.ExecuteNonQuery()
                                        entityPanel.m_primero_oculto = False
                                    End If
                                End If
                            End If

                            ' finishData keeps the row's own ide and type. styleText, however,
                            ' gets the clicked tile's position rather than the old one, so
                            ' recuperarCondicionados evaluates the new choice.
                            finishData(0, index) = entityControl.m_ide_acabado
                            finishData(1, index) = entityControl.m_tipo_acabado
                            finishStyles.Add(entityControl.m_acabado_style)
                            ' With rows at positions 2, 5 and 1, choosing a position-4 tile for
                            ' row 1 gives "2|4|1|".
                            styleText = styleText & finishPanel.m_posicion_opcion & "|"
                            'Cambio la imagen de posición
                            entityControl.m_posicion_opcion = finishPanel.m_posicion_opcion
                            entityControl.m_ide_opcion = finishPanel.m_ide_opcion
                            entityControl.m_posicion = finishPanel.m_posicion
                            entityControl.picAcabado.Image = finishPanel.PictureBox1.Image
                            entityControl.lblAcabado.Text = finishPanel.lblTextoAcabado.Text
                        Else
                            finishData(0, index) = entityControl.m_ide_acabado
                            finishData(1, index) = entityControl.m_tipo_acabado
                            finishStyles.Add(entityControl.m_acabado_style)
                            styleText = styleText & entityControl.m_posicion_opcion & "|"
                        End If
                        ' Each entry is index^m_posicion|, giving for example "0^3|1^7|". Trim
                        ' only strips whitespace, so the trailing "|" is kept.
                        positionsText = positionsText & index & "^" & entityControl.m_posicion & "|"
                        ' partNames, finishNames, positionKeys and partFinishPairs get one entry
                        ' per control in Controls order, so each list index matches the row index.
                        partNames.Add(entityControl.lblParte.Text.Trim)
                        finishNames.Add(entityControl.lblAcabado.Text.Trim)
                        positionKeys.Add(index & "|" & entityControl.m_posicion)
                        partFinishPairs.Add(entityControl.lblParte.Text & "@" & entityControl.lblAcabado.Text)
                        index = index + 1
                    Next
                    positionsText = positionsText.Trim
                    styleText = styleText.Trim
                    gg_ldElementos.posiciones = positionsText
                    'Compruebo las caracteristicas de los condicionados
                    recuperarCondicionados(finishData, finishStyles, styleText, visibleElements, visibleFinishes)
                    index = 0
                    Dim showList As New ArrayList
                    For Each entityControl As panelAcabadoEntidad In EntityFinishesPanel.Controls
                        ' Rows flagged m_primero_oculto are always hidden, whatever the rules say.
                        If entityControl.m_primero_oculto Then
                            entityControl.Visible = False
                            entityControl.m_mostrar = False
                            showList.Add(False)
                        Else
                            ' Only "element" and "finish" rows are re-evaluated. A row of any
                            ' other type keeps its current Visible and m_mostrar but is still
                            ' counted in showList.
                            If entityControl.m_tipo_acabado = "element" Then
                                If visibleElements.Contains(entityControl.m_acabado_style) Then
                                    entityControl.Visible = True
                                    entityControl.m_mostrar = True
                                Else
                                    entityControl.Visible = False
                                    entityControl.m_mostrar = False
                                End If
                            ElseIf entityControl.m_tipo_acabado = "finish" Then
                                If visibleFinishes.Contains(entityControl.m_acabado_style) Then
                                    entityControl.Visible = True
                                    entityControl.m_mostrar = True
                                Else
                                    entityControl.Visible = False
                                    entityControl.m_mostrar = False
                                End If
                            End If
                            If index = CDbl(nameParts(1)) Then
                            End If

                            ' showList gets exactly one entry per control, like partNames and
                            ' finishNames, so index i lines up across all three.
                            showList.Add(entityControl.m_mostrar)
                        End If
                        index = index + 1
                    Next
                    ' showList.Count is the total number of rows, not the visible ones. A lone row
                    ' yields just its finish name. Otherwise visible rows yield part@finish*, e.g.
                    ' "Door@Oak*Handle@Steel*", which becomes "Door@Oak*Handle@Steel" once the
                    ' trailing star is removed.
                    For i As Integer = 0 To showList.Count - 1
                        If showList(i) Then
                            If showList.Count = 1 Then
                                finishesText &= finishNames(i)
                            Else
                                finishesText &= partNames(i) & "@" & finishNames(i) & "*"
                            End If
                        End If
                    Next
                    finishesText = finishesText.Trim
                    If finishesText.EndsWith("*") Then
                        finishesText = finishesText.Substring(0, finishesText.Length - 1).Trim
                    End If
                    gg_ldElementos.acabados = finishesText

                    ' The connection is opened here if closed, before the updates of the chosen
                    ' tile, the visibility flags and the catalog row.
                    If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                    Dim updateCommand As New OleDbCommand
                    updateCommand = gg_cnLanneRix.CreateCommand
                    ' OleDb binds parameters by position, not by name, so the order here must
                    ' match the ? placeholders: acabados, thumb, ide_acabado, es_default, orden.
                    ' This first one fills acabados despite its name.
                    updateCommand.Parameters.Add(New OleDbParameter("lineas_detalle", OleDbType.VarChar)).Value = finishPanel.lblTextoAcabado.Text  'Nombre acabado
                    thumbBytes = Nothing
                    ' The tile image is re-encoded as JPEG for the thumb column. A tile with no
                    ' image throws at Save, and the Catch block ends the whole handler.
                    thumbImage = finishPanel.PictureBox1.Image 'Imagen acabado
                    Dim thumbStream As New IO.MemoryStream
                    thumbImage.Save(thumbStream, Imaging.ImageFormat.Jpeg)
                    thumbBytes = thumbStream.ToArray()
                    If thumbBytes Is Nothing Then
                        updateCommand.Parameters.Add(New OleDbParameter("thumb", OleDbType.LongVarBinary, 0)).Value = DBNull.Value
                    Else
                        updateCommand.Parameters.Add(New OleDbParameter("thumb", OleDbType.LongVarBinary, thumbBytes.Length)).Value = thumbBytes
                    End If
                    updateCommand.Parameters.Add(New OleDbParameter("ide_acabado", OleDbType.Integer)).Value = finishPanel.m_ide_opcion 'Ide acabado
                    ' es_default receives the tile's m_posicion and orden receives its
                    ' m_posicion_opcion.
                    updateCommand.Parameters.Add(New OleDbParameter("es_default", OleDbType.Integer)).Value = finishPanel.m_posicion 'Posicion
                    updateCommand.Parameters.Add(New OleDbParameter("orden", OleDbType.Integer)).Value = finishPanel.m_posicion_opcion  'Posicion opcion

                    ' Only the edited row's line (entityPanel.m_id_linea_detalle_acabado) is
                    ' updated with the chosen finish.
                    updateCommand.CommandText = "UPDATE lineas_detalle set acabados=?,thumb=?,ide_acabado=?,es_default=?,orden=? WHERE id=" & entityPanel.m_id_linea_detalle_acabado
                    updateCommand.ExecuteNonQuery()

                    updateCommand = gg_cnLanneRix.CreateCommand
                    For Each entityControl As panelAcabadoEntidad In EntityFinishesPanel.Controls
                        ' Each row's m_mostrar is saved to its own line. The parameters are
                        ' cleared after each run, so every statement binds exactly one ?.
                        updateCommand.Parameters.Add(New OleDbParameter("mostrar", OleDbType.Boolean)).Value = entityControl.m_mostrar 'Mostrar
                        updateCommand.CommandText = "UPDATE lineas_detalle set mostrar=? WHERE id=" & entityControl.m_id_linea_detalle_acabado
                        updateCommand.ExecuteNonQuery()
                        updateCommand.Parameters.Clear()
                    Next
                    Dim linesData As New DataSet
                    Dim linesAdapter As New OleDbDataAdapter("SELECT * FROM lineas_detalle WHERE id_presupuesto=" & g_id_presupuesto, gg_cnLanneRix)
                    linesAdapter.Fill(linesData, "lineas_detalle")
                    ' The command left by the loop has no parameters, so these three bind in order
                    ' to style, acabados and posiciones.
                    updateCommand.Parameters.Add(New OleDbParameter("style", OleDbType.VarChar)).Value = styleText
                    updateCommand.Parameters.Add(New OleDbParameter("acabados", OleDbType.VarChar)).Value = finishesText
                    updateCommand.Parameters.Add(New OleDbParameter("posiciones", OleDbType.VarChar)).Value = positionsText
                    updateCommand.CommandText = "UPDATE detalle_catalogo set style=?, acabados=?, posiciones=? WHERE id=" & gg_ldElementos.id
                    updateCommand.ExecuteNonQuery()
                    ' Keeps gg_ldElementos in step with the detalle_catalogo row just written.
                    gg_ldElementos.style = styleText
                    gg_ldElementos.acabados = finishesText
                    gg_ldElementos.posiciones = positionsText
                    Dim catalogDir As New DirectoryInfo(gg_rutaCatalogosLanneRix)
                    ' Looks for files named codigo_fabricante_codigo_catalogo.*, and repricing
                    ' happens only when exactly one matches. With none or several, the price is
                    ' left as it was.
                    Dim catalogFiles() As FileInfo = catalogDir.GetFiles(gg_ldElementos.codigo_fabricante & "_" & gg_ldElementos.codigo_catalogo & ".*")
                    If catalogFiles.Length = 1 Then
                        Dim catalogFile As String = catalogFiles(0).Name
                        'Recupero el precio para el material seleccionado
                        priceDetails = New ArrayList
                        catalogCommand = gg_cnCatalogo.CreateCommand
                        ' description starts as res_original. Whatever it holds after
                        ' obtenerPrecio is shown in txtDescripcion and stored in res and
                        ' res_original.
                        description = gg_ldElementos.res_original
                        price = CStr(obtenerPrecio(-1, gg_ldElementos.ref, description, gg_ldElementos.des, 2, positionKeys, partFinishPairs, gg_ldElementos.largo, gg_ldElementos.fondo, gg_ldElementos.alto, catalogCommand, priceDetails, catalogFile, Nothing))
                        gg_ldElementos.txtPunto.Text = price
                        gg_ldElementos.txtPrecio.Text = price
                        ' Amounts are price times cantidad. For example, price "12.5" with
                        ' cantidad 4 gives 50.
                        gg_ldElementos.txtImporte.Text = price * gg_ldElementos.cantidad
                        gg_ldElementos.txtImporteNeto.Text = price * gg_ldElementos.cantidad
                        ' Choosing a new finish resets the special amount and the special
                        ' increment to zero.
                        gg_ldElementos.txtImporteEspecial.Text = 0
                        gg_ldElementos.txtIncrementoEspecial.Text = 0
                        gg_ldElementos.txtDescripcion.Text = description
                        gg_ldElementos.txtPvp.Text = price
                        gg_ldElementos.punto = price
                        gg_ldElementos.precio = price
                        gg_ldElementos.importe = (price * gg_ldElementos.cantidad)
                        gg_ldElementos.importe_neto = (price * gg_ldElementos.cantidad)
                        gg_ldElementos.importe_especial = 0
                        gg_ldElementos.incremento_especial_moneda = 0
                        gg_ldElementos.res = description
                        ' There are ten ? placeholders, filled positionally by the ten parameters
                        ' below in the same order. id_presupuesto and id are concatenated into the
                        ' text.
                        CurrentCommand = New OleDbCommand("UPDATE detalle_catalogo SET res_original=?,ref_original=?,punto_original=?,precio_original=?,pvp_original=?,siguiente_precio_original=?,neto=?,total_neto_original=?,precio_total_original=?,importe=?,id_presupuesto=" & g_id_presupuesto & " WHERE id=" & gg_ldElementos.id, gg_cnLanneRix)
                        ' If(x, "") stores an empty string instead of Nothing for each value.
                        CurrentCommand.Parameters.Add(New OleDbParameter("res_original", OleDbType.VarChar)).Value = If(description, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("ref_original", OleDbType.VarChar)).Value = If(gg_ldElementos.ref, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("punto_original", OleDbType.VarChar)).Value = If(price, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("precio_original", OleDbType.VarChar)).Value = If(price, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("pvp_original", OleDbType.VarChar)).Value = If(price, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("siguiente_precio_original", OleDbType.VarChar)).Value = If(price, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("neto", OleDbType.VarChar)).Value = If(price, "")
                        CurrentCommand.Parameters.Add(New OleDbParameter("total_neto_original", OleDbType.VarChar)).Value = If(price, "")
                        ' Both total columns take price times cantidad converted to text.
                        CurrentCommand.Parameters.Add(New OleDbParameter("precio_total_original", OleDbType.VarChar)).Value = CStr(price * gg_ldElementos.cantidad)
                        CurrentCommand.Parameters.Add(New OleDbParameter("importe", OleDbType.VarChar)).Value = CStr(price * gg_ldElementos.cantidad)
                        CurrentCommand.ExecuteNonQuery()
                    End If
                End If

                'fin desactivo los condicionados
                LoadBudgetTotals(False)
                ' Reloads gg_dsLineasDetalle with the non-hidden catalog lines (es_oculto=0). This
                ' runs even when gg_ldElementos is Nothing.
                gg_dsLineasDetalle = New DataSet
                gg_ad = New OleDbDataAdapter("SELECT * FROM detalle_catalogo WHERE id_presupuesto=" & g_id_presupuesto & " AND es_oculto=0", gg_cnLanneRix)
                gg_ad.Fill(gg_dsLineasDetalle, "detalle_catalogo")
            Catch ex As Exception
                ' The exception is logged with its target method and full text and then swallowed.
                ' Updates already executed before the failure remain, since no transaction wraps
                ' them.
                escribirFicheroLog("Error en: " & ex.TargetSite.Name & " " & ex.ToString)
            End Try

        End Sub

        ''' <summary>
        ''' Hides the option container and removes every tile, leaving nothing for the
        ''' highlight-reset loop in OnFinishPanelClick until tiles are added again.
        ''' </summary>
        Private Sub ClearFinishPanels(ByVal sender As System.Object, ByVal e As System.EventArgs)
            AllFinishesPanel.Visible = False
            FinishesPanel.Controls.Clear()
        End Sub
    End Class
End Namespace
