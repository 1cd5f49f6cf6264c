' Handles clicks in the finish-selection list of the catalogue element form, plus its close and
' add-to-preset buttons. A click marks the chosen finish panel and copies its option into the
' selected-finish slot that opened the list (held in PanelAcabados.Tag). It then rebuilds the
' position and finish strings on the global element from every slot, in order. The data layer
' returns the conditioned styles, which decide which slots stay visible. When exactly one
' catalogue file matches the element, the price and summary in the info panel are recomputed.
Imports System.IO
Imports System.Data.OleDb
Namespace nspaceLannerix
Partial Public Class frmElementoGrupoCatalogo
    Inherits Form


    ''' <summary>
    ''' The sender may be a PictureBox or Label inside a PanelAcabado, or the panel itself. Its type
    ''' name is compared with resource texts to reach the panel. Any exception is logged and
    ''' swallowed, so UI changes made before a failure stay in place.
    ''' </summary>
    Private Sub OnFinishPanelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim alca As New ArrayList
        Dim rela As New ArrayList
        Dim imagen As Byte() = Nothing
        Dim imagenElem As Image = Nothing
        Dim ms As MemoryStream = Nothing
        Dim pnAcSel As PanelAcabadoSel
        Dim pnAcabado As PanelAcabado
        Dim partesNomCasa As String() = Nothing
        Dim nombrePanel As String
        Dim precio As String = AppGlobals.LabelTexts.GetString(741581137)
        Dim ucPanelInfoElem As ucPanelInfoElemento = Nothing
        Dim resumenElem As String = AppGlobals.CaptionTexts.GetString(741581123)
        Dim opcionVisible As Boolean
        Dim flpComponentes As FlowLayoutPanel


        Dim dtOp As DataTable = Nothing
        Dim dtCondi As ArrayList = Nothing
        Dim dtAcabadosStyle As ArrayList = Nothing

        Dim existColumnCondicion As Boolean
        Dim ch As Control

        Try


            alca = New ArrayList
            rela = New ArrayList

            DataLayer.DL_General.guardarFilasStyle()

            ' Any other sender is treated as the panel itself. A sender of another type fails the
            ' implicit conversion and ends in the Catch block.
            Select Case sender.GetType().Name
                Case AppGlobals.LabelTexts.GetString(741581292)
                    pnAcabado = DirectCast(sender, PictureBox).Parent
                Case AppGlobals.QueryTexts.GetString(741581342)
                    pnAcabado = DirectCast(sender, Label).Parent
                Case Else
                    pnAcabado = sender

            End Select


            'PASO 1 buscamos y ponemos false a los que se encuentren seleccionados            
            For Each ch In PanelAcabados.Controls
                ' Every child of PanelAcabados must be a PanelAcabado or the cast throws. Only the
                ' first bordered panel is reset (Exit For), because this method leaves only the
                ' clicked panel bordered.
                If DirectCast(ch, PanelAcabado).BorderStyle = BorderStyle.FixedSingle Then
                    'borramos el color a los paneles
                    DirectCast(ch, PanelAcabado).BackColor = Color.LightGray
                    DirectCast(ch, PanelAcabado).BorderStyle = BorderStyle.None
                    DirectCast(ch, PanelAcabado).Refresh()
                    Exit For
                End If
            Next
            'ahora principal

            pnAcabado.BackColor = Color.DarkGray
            ' The FixedSingle border is the marker the loop above uses to find and clear the
            ' previous selection on the next click.
            pnAcabado.BorderStyle = BorderStyle.FixedSingle
            pnAcabado.Refresh()

            ' Climbs four parent levels to the form and takes the first control of
            ' FlowLayoutPanel1 as the info panel. Any change to that nesting breaks this cast.
            ucPanelInfoElem = DirectCast(pnAcabado.Parent.Parent.Parent.Parent, frmElementoGrupoCatalogo).FlowLayoutPanel1.Controls(0)
            nombrePanel = pnAcabado.Name
            ' The panel name is split on '|'. Part 1 is compared numerically with the slot index
            ' further down, so every name needs a numeric second part.
            partesNomCasa = nombrePanel.Split("|"c)
            ' The Tag holds the slot being edited. Its parent flow panel holds all slots, and
            ' their order defines indiceArtic.
            pnAcSel = Me.PanelAcabados.Tag
            flpComponentes = pnAcSel.Parent
            existColumnCondicion = DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(AppGlobals.AppData.gg_cnCatalogo, AppGlobals.CaptionTexts.GetString(741580881), AppGlobals.QueryTexts.GetString(741580882))

            dtOp = Nothing
            dtCondi = Nothing
            dtAcabadosStyle = Nothing


            ' Without a global element, only the highlight changes and no strings, visibility or
            ' price are touched.
            If AppGlobals.AppData.gg_ldElementos IsNot Nothing Then

                Dim arrFiltroAcabados(,) As String = Nothing
                Dim ldAcabadoStyle As New ArrayList
                Dim posicionOpcionSeleccionada As String
                posicionOpcionSeleccionada = AppStrings.MiscTexts.GetString(741581125)
                Dim acabadosStyle As New ArrayList
                Dim posAcabados As New ArrayList


                Dim strPositions As String
                Dim strAcabados As String
                strPositions = AppGlobals.CaptionTexts.GetString(741581123)
                strAcabados = AppStrings.ConfigTexts.GetString(741581135)

                Dim indiceArtic As Integer = 0

                Dim ldAcabadosSel As New ArrayList
                Dim ldAcabadosDBsel As New ArrayList

                '2 Recorremos paneles y cargaremos esos dos array !!
                For Each componentePanel As Control In flpComponentes.Controls
                    ' Only the last dimension of a multidimensional array may be resized with
                    ' Preserve. The array therefore grows to 2 x n: row 0 holds finish ids and row
                    ' 1 holds finish types. For example, three slots end with bounds (1, 2).
                    ReDim Preserve arrFiltroAcabados(1, indiceArtic)
                    'rellenamos el array para saber que acabados tenemos que seleccionar
                    If pnAcSel.m_indice = indiceArtic Then
                        arrFiltroAcabados(0, indiceArtic) = DirectCast(componentePanel, PanelAcabadoSel).m_ide_acabado
                        arrFiltroAcabados(1, indiceArtic) = DirectCast(componentePanel, PanelAcabadoSel).m_tipo_acabado


                        ldAcabadoStyle.Add(DirectCast(componentePanel, PanelAcabadoSel).m_acabado_style)
                        posicionOpcionSeleccionada = posicionOpcionSeleccionada & CStr(pnAcabado.m_posicion_opcion) & AppStrings.ConfigTexts.GetString(741581088)
                        'la seleccionada que viene de elementos grupo
                        DirectCast(componentePanel, PanelAcabadoSel).m_posicion_opcion = pnAcabado.m_posicion_opcion
                        DirectCast(componentePanel, PanelAcabadoSel).m_ide_opcion = pnAcabado.m_ide_opcion
                        DirectCast(componentePanel, PanelAcabadoSel).m_posicion = pnAcabado.m_posicion

                        'la imagen del elemento que nos viende
                        DirectCast(componentePanel, PanelAcabadoSel).picAcabado.Image = pnAcabado.PictureBox1.Image

                        DirectCast(componentePanel, PanelAcabadoSel).lblAcabado.Text = pnAcabado.lblTextoAcabado.Text


                    Else

                        'rellenamos el array para saber que acabados tenemos que seleccionar
                        arrFiltroAcabados(0, indiceArtic) = DirectCast(componentePanel, PanelAcabadoSel).m_ide_acabado
                        arrFiltroAcabados(1, indiceArtic) = DirectCast(componentePanel, PanelAcabadoSel).m_tipo_acabado
                        ldAcabadoStyle.Add(DirectCast(componentePanel, PanelAcabadoSel).m_acabado_style)
                        posicionOpcionSeleccionada = posicionOpcionSeleccionada & CStr(DirectCast(componentePanel, PanelAcabadoSel).m_posicion_opcion) & AppGlobals.TitleTexts.GetString(741581155)

                    End If

                    ' Each slot adds one entry to four accumulators. The edited slot contributes
                    ' its label as just updated, so the new finish text is already included.
                    strPositions = strPositions & indiceArtic & AppGlobals.TitleTexts.GetString(741581141) & DirectCast(componentePanel, PanelAcabadoSel).m_posicion & AppGlobals.TitleTexts.GetString(741581155)
                    strAcabados = strAcabados & DirectCast(componentePanel, PanelAcabadoSel).lblParte.Text.Trim & AppGlobals.MessageTexts.GetString(741581205) & DirectCast(componentePanel, PanelAcabadoSel).lblAcabado.Text.Trim & AppStrings.ConfigTexts.GetString(741581145)
                    ' These two lists carry the same per-slot data as items rather than one joined
                    ' string, for the price lookup below.
                    ldAcabadosSel.Add(indiceArtic & AppGlobals.PromptTexts.GetString(741580909) & DirectCast(componentePanel, PanelAcabadoSel).m_posicion)
                    ldAcabadosDBsel.Add(DirectCast(componentePanel, PanelAcabadoSel).lblParte.Text & AppGlobals.ErrorTexts.GetString(741581271) & DirectCast(componentePanel, PanelAcabadoSel).lblAcabado.Text)
                    indiceArtic = indiceArtic + 1

                Next

                'QUITAMOS LAS COMAS QUE SOBRAN.
                strPositions = strPositions.Trim
                strAcabados = strAcabados.Trim
                posicionOpcionSeleccionada = posicionOpcionSeleccionada.Trim
                If strAcabados.EndsWith(AppStrings.ConfigTexts.GetString(741580837)) Then
                    strAcabados = strAcabados.Substring(0, strAcabados.Length - 1).Trim
                End If

                ' Stored on the shared element so code outside this form reads the new selection.
                AppGlobals.AppData.gg_ldElementos.posiciones = strPositions
                AppGlobals.AppData.gg_ldElementos.acabados = strAcabados

                ' Receives the per-slot ids, types and styles plus the option positions. The two
                ' lists passed last are read below to decide which slots to show.
                DataLayer.DL_General.recuperarCondicionados(arrFiltroAcabados, ldAcabadoStyle, posicionOpcionSeleccionada, acabadosStyle, posAcabados)
                indiceArtic = 0
                opcionVisible = True
                ' Slots of one type are shown when their style is in acabadosStyle, and slots of
                ' another type when it is in posAcabados. Slots of any other type keep their
                ' previous Visible and m_mostrar. m_mostrar is kept equal to Visible.
                For Each ch In flpComponentes.Controls
                    If DirectCast(ch, PanelAcabadoSel).m_tipo_acabado = AppGlobals.ErrorTexts.GetString(741581395) Then
                        If acabadosStyle.Contains(DirectCast(ch, PanelAcabadoSel).m_acabado_style) Then
                            DirectCast(ch, PanelAcabadoSel).Visible = True
                            DirectCast(ch, PanelAcabadoSel).m_mostrar = True
                        Else
                            DirectCast(ch, PanelAcabadoSel).Visible = False
                            DirectCast(ch, PanelAcabadoSel).m_mostrar = False
                        End If
                    ElseIf DirectCast(ch, PanelAcabadoSel).m_tipo_acabado = AppGlobals.LabelTexts.GetString(741581732) Then
                        If posAcabados.Contains(DirectCast(ch, PanelAcabadoSel).m_acabado_style) Then
                            DirectCast(ch, PanelAcabadoSel).Visible = True
                            DirectCast(ch, PanelAcabadoSel).m_mostrar = True
                        Else
                            DirectCast(ch, PanelAcabadoSel).Visible = False
                            DirectCast(ch, PanelAcabadoSel).m_mostrar = False

                        End If
                    End If
                    ' Records whether the slot numbered in the clicked panel's name stays shown.
                    ' If no index matches, opcionVisible keeps its True start value.
                    If indiceArtic = CDbl(partesNomCasa(1)) Then
                        opcionVisible = DirectCast(ch, PanelAcabadoSel).m_mostrar
                    End If

                    indiceArtic = indiceArtic + 1
                Next

                Dim dirImgCatalogosLanneRix As DirectoryInfo = New DirectoryInfo(AppGlobals.AppData.gg_rutaCatalogosLanneRix)
                ' The file pattern is built from the manufacturer and catalogue codes. The price
                ' is recomputed only when exactly one file matches, so zero or several matches
                ' leave the price panel unchanged.
                Dim fileArr() As FileInfo = dirImgCatalogosLanneRix.GetFiles(AppGlobals.AppData.gg_ldElementos.codigo_fabricante & AppGlobals.PromptTexts.GetString(741581105) & AppGlobals.AppData.gg_ldElementos.codigo_catalogo & AppStrings.MiscTexts.GetString(741581795))
                ' Pricing always starts from the original summary, not one already altered by an
                ' earlier click.
                resumenElem = ucPanelInfoElem.resumen_orig

                If fileArr.Length = 1 Then

                    Dim pvs As ArrayList = New ArrayList

                    Dim comandoTmp As OleDbCommand = AppGlobals.AppData.gg_cnCatalogo.CreateCommand

                    ' Returns the price as a string and uses the pvs list, which is passed on to
                    ' the header panel below.
                    precio = DataLayer.DL_General.obtenerPrecio(ucPanelInfoElem.id_entidad, AppGlobals.AppData.gg_ldElementos.ref, resumenElem, AppGlobals.AppData.gg_ldElementos.des, 2, ldAcabadosSel, ldAcabadosDBsel, ucPanelInfoElem.ancho, ucPanelInfoElem.fondo, ucPanelInfoElem.alto, comandoTmp, pvs, g_catalogoDLS, Nothing)

                    ' Disposing a child removes it from the collection, so the loop walks
                    ' backwards to keep the remaining indices valid.
                    For iPanel As Integer = ucPanelInfoElem.GetFlowLayoutPanel1().Controls.Count - 1 To 0 Step -1
                        ucPanelInfoElem.GetFlowLayoutPanel1().Controls(iPanel).Dispose()
                    Next
                    ucPanelInfoElem.GetFlowLayoutPanel1().Controls.Clear()
                    ucPanelInfoElem.GetFlowLayoutPanel1().Controls.Add(Me.BuildPriceHeaderPanel(CDbl(precio), pvs))
                    ucPanelInfoElem.precio = CDbl(precio)
                    ucPanelInfoElem.resumen = resumenElem
                    ' Keeps the shared element's summary equal to the info panel's.
                    AppGlobals.AppData.gg_ldElementos.res = resumenElem
                    ucPanelInfoElem.GetLblPanelInfo().Text = AppGlobals.AppData.gg_ldElementos.ref & AppGlobals.MessageTexts.GetString(741581782) & resumenElem

                End If
            End If

        Catch ex As Exception
            ' The log line carries the failing method's name and the full exception text.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.LabelTexts.GetString(741581143) & ex.TargetSite.Name & AppStrings.MiscTexts.GetString(741581133) & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the finish list and disposes every finish panel. Each Dispose removes the control from
    ''' PanelAcabados, so index 0 is always the next one and the loop ends when the collection is
    ''' empty.
    ''' </summary>
    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.PanelTodosAcabados.Visible = False
        While Me.PanelAcabados.Controls.Count > 0
            Me.PanelAcabados.Controls(0).Dispose()
        End While
    End Sub

    ''' <summary>
    ''' Asks whether to add the clicked element to the preset and updates its line on a yes answer.
    ''' The button's grandparent must be the element info panel.
    ''' </summary>
    Private Sub OnAddToPresetClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'EL MENSAJE DE PREGUNTA.!!!!!!!!!!!!!! 
        Dim auxCodigo As String
        Dim auxMensaje As String = AppGlobals.LabelTexts.GetString(741581126)
        Dim pnComp As ucPanelInfoElemento = Nothing

        auxCodigo = AppStrings.ConfigTexts.GetString(741581135)
        Try
            Dim auxIdioma As String = AppGlobals.ErrorTexts.GetString(741581553)
            ' The translated text is lower-cased before being placed inside the question.
            auxMensaje = DataLayer.DL_General.traducir(auxIdioma)
            pnComp = DirectCast(sender, Button).Parent.Parent
            auxCodigo = pnComp.codigo

            auxMensaje = auxMensaje.ToLower
            ' The prompt appears only when the form's option equals a resource text and the form's
            ' reference matches the panel code. The code comparison ignores case and surrounding
            ' spaces.
            If g_opcion = AppGlobals.CaptionTexts.GetString(741581328) And g_ref.Trim.ToUpper = auxCodigo.Trim.ToUpper Then
                If DataLayer.DL_General.Msg(AppGlobals.ErrorTexts.GetString(741581454) & auxMensaje & AppGlobals.LabelTexts.GetString(741581510), AppGlobals.LabelTexts.GetString(741581511), DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.AñadirAlPre, DataLayer.DL_General.tipoMsg.msgGeneral, AppStrings.ConfigTexts.GetString(741581135), 0, True) = Mensaje.respuesta.si Then
                    Me.UpdateElementLine(pnComp)
                End If
            End If

            ' Runs whether the user answered yes or no, but is skipped when an earlier step
            ' throws.
            DataLayer.DL_General.Conexion(g_catalogoDLS, False)

        Catch ex As Exception

            DataLayer.DL_General.escribirFicheroLog(AppGlobals.PromptTexts.GetString(741581127) & ex.TargetSite.Name & AppStrings.ConfigTexts.GetString(741581145) & ex.ToString)

        End Try
    End Sub
End Class
End Namespace
