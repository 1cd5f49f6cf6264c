' Builds and drives the catalog element panels of this form. nuevoPanelElemento turns one catalog
' data row into a ucPanelInfoElemento. It loads the row's image from CatalogoImagen, fills in
' code, translated summary and dimensions, then prices the element and wires the editing handlers.
' Clicking a finish selector inside such a panel runs LoadFinishOptions, which lists that finish's
' options in the shared GetCatalogFlowPanel and stores the clicked selector in the panel's Tag.
' SelectFinish reads that Tag back, so it only works after LoadFinishOptions has run. It applies
' the chosen option, recomputes which selectors stay visible and reprices the element.
' HideFinishPanel closes the list, and GetElementImage resolves a finish image from the cached
' catalog DataSet.
Imports DataLayer
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports DataLayer.DL_UtilBBDD
Imports DataLayer.DL_General
Imports System.Security.Cryptography
Imports System.IO.Compression
Imports System.IO

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns Nothing if any step throws. When p_panel_vacio is True, no image query is made and
    ''' the panel is returned with only its identity and text fields filled: no dimensions, price or
    ''' event handlers.
    ''' </summary>
    Public Function nuevoPanelElemento(ByVal p_ds As DataSet, ByVal p_fila As DataRow, ByVal p_contIndices As Integer, ByVal p_cmd As OleDbCommand, ByVal p_panel_vacio As Boolean) As ucPanelInfoElemento
        'Panel de resumen con todos los elementos que forman el estado estandar
        Dim resumen_calculado As String
        Dim bmpI As Bitmap = Nothing
        Dim myData As Object
        Dim ms As MemoryStream
        Dim binario_imagen() As Byte
        Dim contador_label As Integer = 1
        resumen_calculado = "0"
        Dim listaPartesOcultas As ArrayList = Nothing
        Dim ArrayCondicionados As ArrayList = Nothing 'Se rellenarán con las partes o estilos que cumplen las condiciones
        Dim listaAcabados As ArrayList = Nothing
        Dim partes() As String
        Dim listaEstilos As ArrayList = Nothing
        Try
            Dim p_nombre_elemento As String = p_fila.Item("Nombre")


            ' Only the last dot-separated segment is kept and trimmed, so a Nombre of "A.B. C "
            ' gives "C".
            partes = p_nombre_elemento.Split(".")
            p_nombre_elemento = LTrim(RTrim(partes(partes.Length - 1)))

            Dim nuevoPanelInfoElemento As New ucPanelInfoElemento


            If p_panel_vacio = False Then
                ' Parameters are cleared before and after the query because p_cmd is shared with
                ' the caller and with obtenerPrecio below.
                p_cmd.Parameters.Clear()
                p_cmd.CommandText = "select Imagen from CatalogoImagen where identificador_imagen = ?"
                p_cmd.Parameters.AddWithValue("@identificador_imagen", p_fila.Item("id_imagen"))
                myData = p_cmd.ExecuteScalar()
                p_cmd.Parameters.Clear()
                ' A missing or null image falls back to a LargeImages placeholder: index 1 for
                ' "Nucleo" elements and index 0 for every other tipo.
                If myData Is Nothing OrElse myData Is DBNull.Value Then
                    If p_fila.Item("tipo").ToString = "Nucleo" Then
                        bmpI = LargeImages.Images(1) 'Sin imagen
                    Else
                        bmpI = LargeImages.Images(0) 'Sin imagen
                    End If
                Else
                    ' A Nothing result from descomprimir is treated as the blob being stored
                    ' uncompressed, so the raw bytes are decoded instead.
                    binario_imagen = descomprimir(myData)
                    If binario_imagen Is Nothing Then 'vble no comprimida
                        binario_imagen = myData
                    End If
                    ms = New MemoryStream(binario_imagen)
                    bmpI = New Bitmap(ms)
                End If
            End If

            'Pintar
            nuevoPanelInfoElemento.BackColor = Color.FromArgb(135, 158, 201)
            ' The code sub-panel gets the same background colour as the whole panel.
            nuevoPanelInfoElemento.GetPanelCodigoElemento.BackColor = Color.FromArgb(135, 158, 201)

            ' With a valid catalog file the panel switches to edit mode: the code and editable
            ' price panels are shown, the summary label and price flow panel are hidden, and the
            ' image becomes clickable to choose or remove a picture.
            If _catalogFileValid = True Then
                nuevoPanelInfoElemento.GetPanelCodigoElemento.Visible = True
                nuevoPanelInfoElemento.GetPanelPrecioEditable.Visible = True
                nuevoPanelInfoElemento.GetLblPuntos.Visible = False
                nuevoPanelInfoElemento.GetLblPanelInfo.Visible = False
                nuevoPanelInfoElemento.GetFlowLayoutPanel1.Visible = False
                AddHandler nuevoPanelInfoElemento.GetPboxImagen.Click, AddressOf ChooseInfoImage
                AddHandler nuevoPanelInfoElemento.GetImgQuitarImagen.Click, AddressOf OnElementImageRemoveClick
                nuevoPanelInfoElemento.GetPboxImagen.Cursor = Cursors.Hand
            End If


            nuevoPanelInfoElemento.indicePanel = p_contIndices
            nuevoPanelInfoElemento.id_entidad = p_fila.Item("ID_Entidad")
            nuevoPanelInfoElemento.codigo = p_fila.Item("Nombre")
            nuevoPanelInfoElemento.tipo = p_fila.Item("tipo")
            ' resumen_orig is translated from Catalogo_Entidades by ID_Entidad and resumen from
            ' catalogo by Id. SelectFinish restarts each new summary from resumen_orig.
            nuevoPanelInfoElemento.resumen_orig = traducir("Catalogo_Entidades", p_fila.Item("ID_Entidad"), p_fila.Item("Descripcion"), AppGlobals.AppData.gg_cnCatalogo, AppGlobals.AppData.gg_idiomaBBDDPreferencias)
            nuevoPanelInfoElemento.resumen = traducir("catalogo", p_fila.Item("Id"), p_fila.Item("Descripcion"), AppGlobals.AppData.gg_cnCatalogo, AppGlobals.AppData.gg_idiomaBBDDPreferencias)

            ' A null Descripcion is stored as an empty string so the later string use and
            ' obtenerPrecio never receive DBNull.
            If p_fila.Item("Descripcion") Is DBNull.Value Then
                nuevoPanelInfoElemento.descripcion = ""
            Else
                nuevoPanelInfoElemento.descripcion = p_fila.Item("Descripcion")
            End If

            ' NombreUnico becomes the control name, which identifies this panel among its
            ' siblings.
            nuevoPanelInfoElemento.Name = p_fila.Item("NombreUnico")
            nuevoPanelInfoElemento.GetPboxImagen.Image = bmpI
            nuevoPanelInfoElemento.GetLblPanelInfo.Text = p_fila.Item("Nombre") & " - " & nuevoPanelInfoElemento.resumen
            nuevoPanelInfoElemento.GetTxtCodigo.Text = p_fila.Item("Nombre")
            nuevoPanelInfoElemento.GetTxtResumen.Text = nuevoPanelInfoElemento.resumen

            ' An empty panel stops here, before any dimension, finish or price lookup is made.
            If p_panel_vacio = True Then
                nuevoPanelInfoElemento.panel_vacio = True
                Return nuevoPanelInfoElemento
            End If
            'recuperar fondo,alto, ancho
            Dim sancho As String = "0"
            Dim salto As String = "0"
            Dim sprofundo As String = "0"
            Dim sresultado As String = ""
            Dim sparametros As String = "0"
            ' The dimension strings start as "0", so the rounding below still has a number to
            ' parse if nothing replaces them.
            sresultado = recuperarParametros(p_fila.Item("ID_Entidad"), sparametros)
            Me.LoadCatalogData(p_fila.Item("id"), sparametros, sancho, salto, sprofundo) 'cambio 20081112

            ' Labels show the values rounded to 3 decimals after cambioSeparadorDec, while ancho,
            ' alto and fondo keep the unrounded strings for pricing.
            nuevoPanelInfoElemento.GetLblAncho.Text = Math.Round(cambioSeparadorDec(sancho), 3)
            nuevoPanelInfoElemento.GetLblAlto.Text = Math.Round(cambioSeparadorDec(salto), 3)
            nuevoPanelInfoElemento.GetLblFondo.Text = Math.Round(cambioSeparadorDec(sprofundo), 3)
            nuevoPanelInfoElemento.ancho = sancho
            nuevoPanelInfoElemento.alto = salto
            nuevoPanelInfoElemento.fondo = sprofundo

            ' The finish and style lists filled here feed directly into obtenerPrecio as its style
            ' and finish arguments.
            recuperarAcabadosElemento(p_ds, p_fila, nuevoPanelInfoElemento, listaAcabados, listaEstilos)
            'obtener el precio y rellenar el panel
            ArrayCondicionados = New ArrayList
            ' obtenerPrecio returns the price as a string and is given a fresh ArrayCondicionados
            ' to fill with the conditioned parts or styles. listaPartesOcultas goes on to
            ' BuildPriceHeaderPanel.
            resumen_calculado = obtenerPrecio(nuevoPanelInfoElemento.id_entidad, nuevoPanelInfoElemento.codigo, _
                        nuevoPanelInfoElemento.resumen, nuevoPanelInfoElemento.descripcion, 2, _
                        listaEstilos, listaAcabados, nuevoPanelInfoElemento.ancho, nuevoPanelInfoElemento.fondo, _
                        nuevoPanelInfoElemento.alto, p_cmd, listaPartesOcultas, g_catalogoDLS, ArrayCondicionados)

            ' The price flow panel is emptied before the header is added, so it holds a single
            ' header.
            nuevoPanelInfoElemento.GetFlowLayoutPanel1.Controls.Clear()
            nuevoPanelInfoElemento.GetFlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(resumen_calculado, listaPartesOcultas))
            ' Only when conditions came back is the info panel built. BuildInfoPanel reports its
            ' height through alto (starting at 0), and the element panel grows by that amount.
            If ArrayCondicionados.Count > 0 Then

                Dim alto As Integer = 0
                nuevoPanelInfoElemento.GetFlowLayoutPanel2.Controls.Clear()
                nuevoPanelInfoElemento.GetFlowLayoutPanel2.Controls.Add(BuildInfoPanel(ArrayCondicionados, alto))
                nuevoPanelInfoElemento.Height = nuevoPanelInfoElemento.Height + alto
            End If

            ' CDbl throws on a non-numeric price string, which sends control to the Catch and
            ' returns Nothing.
            nuevoPanelInfoElemento.precio = CDbl(resumen_calculado)
            nuevoPanelInfoElemento.GetTxtPuntos.Text = resumen_calculado

            ' Each text box gets a pair of handlers: Enter for the start of an edit and Leave for
            ' the validation on exit.
            AddHandler nuevoPanelInfoElemento.GetLabel3.Click, AddressOf Me.OnActionButtonClick


            AddHandler nuevoPanelInfoElemento.GetTxtCodigo.Enter, AddressOf Me.OnNameTextChanged
            AddHandler nuevoPanelInfoElemento.GetTxtResumen.Enter, AddressOf Me.OnCodeTextChanged
            AddHandler nuevoPanelInfoElemento.GetTxtPuntos.Enter, AddressOf Me.OnValueTextChanged

            AddHandler nuevoPanelInfoElemento.GetTxtCodigo.Leave, AddressOf Me.OnNameValidating
            AddHandler nuevoPanelInfoElemento.GetTxtResumen.Leave, AddressOf Me.OnCodeValidating
            AddHandler nuevoPanelInfoElemento.GetTxtPuntos.Leave, AddressOf Me.OnValueValidating

            Return nuevoPanelInfoElemento
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Relies on a fixed control tree: the sender's parent is the PanelAcabadoSel, and its fourth
    ''' ancestor is the owning ucPanelInfoElemento.
    ''' </summary>
    Private Sub LoadFinishOptions(sender As Object, e As EventArgs)
        Try
            Dim conta As Integer = 0
            ' Disposing a control removes it from its parent's Controls, so this loop empties the
            ' list and frees the previous options.
            Do While GetCatalogFlowPanel.Controls.Count > 0
                GetCatalogFlowPanel.Controls(0).Dispose()
            Loop
            GetCatalogFlowPanel.Controls.Clear()

            Dim p_panelAcabadoSel As PanelAcabadoSel = CType(sender, Control).Parent
            Dim p_ucPanelInfoElemento As ucPanelInfoElemento = CType(sender, Control).Parent.Parent.Parent.Parent

            ListPanel.Visible = True
            Dim ide_acabado As Integer = p_panelAcabadoSel.m_ide_acabado

            ' Only rows of the selector's own ide_acabado become options. conta counts the options
            ' actually added, so their positions are consecutive from 0.
            For Each drow As DataRow In p_ucPanelInfoElemento.tabla_acabados.Rows

                If ide_acabado <> drow.Item("ide_acabado") Then
                    Continue For
                End If


                Dim p_PanelAcabado As New PanelAcabado
                ' The name "indice|position" is what SelectFinish compares against the selector to
                ' detect re-clicking the current option.
                p_PanelAcabado.Name = p_panelAcabadoSel.m_indice & "|" & conta
                Dim binario_imagen() As Byte

                binario_imagen = drow.Item("acabado_Imagen")
                ' Same compressed-or-raw fallback as for element images.
                binario_imagen = descomprimir(binario_imagen)
                If binario_imagen Is Nothing Then
                    binario_imagen = drow.Item("acabado_imagen")
                End If
                Dim ms As New MemoryStream(binario_imagen)
                Dim bmpI As New Bitmap(ms)
                p_PanelAcabado.m_ide_opcion = drow.Item("ide_opcion")
                p_PanelAcabado.m_posicion_opcion = drow.Item("posicion_opcion")
                p_PanelAcabado.m_posicion = conta
                p_PanelAcabado.PictureBox1.Image = bmpI

                ' If the Acabados table has a descripcion column, the label uses descripcion when
                ' n_descripcion is non-blank and acabado_style otherwise. Without that column it
                ' uses nombre.
                If comprobarColumnasBBDD(AppGlobals.AppData.gg_cnCatalogo, "Acabados", "descripcion") Then
                    If drow.Item("n_descripcion").ToString.Trim.Length > 0 Then
                        p_PanelAcabado.lblTextoAcabado.Text = drow.Item("descripcion").ToString
                    Else
                        p_PanelAcabado.lblTextoAcabado.Text = drow.Item("acabado_style").ToString
                    End If
                Else
                    p_PanelAcabado.lblTextoAcabado.Text = drow.Item("nombre").ToString
                End If


                ' A single click on the option or its picture or label selects it; a double click
                ' closes the list.
                AddHandler p_PanelAcabado.Click, AddressOf SelectFinish
                AddHandler p_PanelAcabado.PictureBox1.Click, AddressOf SelectFinish
                AddHandler p_PanelAcabado.lblTextoAcabado.Click, AddressOf SelectFinish

                AddHandler p_PanelAcabado.DoubleClick, AddressOf HideFinishPanel
                AddHandler p_PanelAcabado.PictureBox1.DoubleClick, AddressOf HideFinishPanel
                AddHandler p_PanelAcabado.lblTextoAcabado.DoubleClick, AddressOf HideFinishPanel

                ' The option matching the selector's current m_ide_opcion starts highlighted, and
                ' SelectFinish later finds it by its FixedSingle border.
                If p_PanelAcabado.m_ide_opcion = p_panelAcabadoSel.m_ide_opcion Then
                    p_PanelAcabado.BackColor = Color.DarkGray
                    p_PanelAcabado.BorderStyle = BorderStyle.FixedSingle
                    p_PanelAcabado.Refresh()
                End If

                GetCatalogFlowPanel.Controls.Add(p_PanelAcabado)
                conta = conta + 1

            Next

            ' The Tag is how SelectFinish learns which selector the list belongs to.
            GetCatalogFlowPanel.Tag = p_panelAcabadoSel

        Catch ex As Exception
            ' Errors are only logged; the list may be left partly filled.
            escribirFicheroLog(ex.TargetSite.Name + " --> " + ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Applies a clicked finish option to its selector, updates the visibility of every selector in
    ''' the same flow panel, then reprices the owning element.
    ''' </summary>
    Private Sub SelectFinish(sender As Object, e As EventArgs)
        Dim partes3() As String = Nothing
        Dim result_prec As String = ""
        Dim resumen_nuevo As String = ""
        Dim p_PanelAcabado As PanelAcabado
        Dim conPosicion As String
        Dim ls_salida As String 'Salida en cadena
        Dim miOpcCom As ucPanelInfoElemento
        Dim mcmds As OleDbCommand
        Dim ArrayOpciones As ArrayList
        Dim Array3Descrip As ArrayList
        Dim TPanelAcabadoSel As PanelAcabadoSel
        Dim pPanel As FlowLayoutPanel
        Dim Array2Descrip As ArrayList
        Dim ArrayCondicionados As ArrayList
        Dim ArrayCondicionados2 As ArrayList

        Try
            ' Clicks from the option's PictureBox or Label are mapped to their parent
            ' PanelAcabado; any other sender is taken to be the PanelAcabado itself.
            Select Case sender.GetType().Name 'Coger el evento del Objeto
                Case "PictureBox"
                    p_PanelAcabado = CType(sender, PictureBox).Parent
                Case "Label"
                    p_PanelAcabado = CType(sender, Label).Parent
                Case Else
                    p_PanelAcabado = CType(sender, Control)
            End Select
            'Desmarcar anterior
            Dim co As Control
            ' Clears the first highlighted option found, identified by its FixedSingle border.
            For Each co In GetCatalogFlowPanel.Controls
                If CType(co, PanelAcabado).BorderStyle = BorderStyle.FixedSingle Then
                    CType(co, PanelAcabado).BackColor = Color.LightGray
                    CType(co, PanelAcabado).BorderStyle = BorderStyle.None
                    CType(co, PanelAcabado).Refresh()
                    Exit For
                End If
            Next

            'Marcar nuevo
            p_PanelAcabado.BackColor = Color.DarkGray
            p_PanelAcabado.BorderStyle = BorderStyle.FixedSingle
            p_PanelAcabado.Refresh()

            TPanelAcabadoSel = GetCatalogFlowPanel.Tag

            ' Three levels above the selector is the ucPanelInfoElemento, matching the four-level
            ' walk from the sender in LoadFinishOptions.
            miOpcCom = CType(TPanelAcabadoSel.Parent.Parent.Parent, ucPanelInfoElemento) 'Coger panel

            conPosicion = p_PanelAcabado.Name

            partes3 = conPosicion.Split("|")

            pPanel = CType(TPanelAcabadoSel.Parent, FlowLayoutPanel)

            Array3Descrip = New ArrayList
            If Not TPanelAcabadoSel Is Nothing Then
                ' Example: a selector with m_indice 2 and m_posicion 1, clicked on option "2|1",
                ' is already on that option, so nothing else changes.
                If TPanelAcabadoSel.m_indice & "|" & TPanelAcabadoSel.m_posicion = conPosicion Then
                    Exit Sub
                Else


                    ' The selector takes the new option before the loop below, so its
                    ' m_posicion_opcion is already the new value when ls_salida is built.
                    TPanelAcabadoSel.m_ide_opcion = p_PanelAcabado.m_ide_opcion
                    TPanelAcabadoSel.m_posicion = p_PanelAcabado.m_posicion
                    TPanelAcabadoSel.m_posicion_opcion = p_PanelAcabado.m_posicion_opcion
                    TPanelAcabadoSel.picAcabado.Image = p_PanelAcabado.PictureBox1.Image


                End If
            End If
            'Recuperar los ide acabados
            Array2Descrip = New ArrayList
            Dim c_listap(,) As String = Nothing
            ArrayOpciones = New ArrayList
            ls_salida = "L|"
            Dim i As Integer = 0
            Dim co2 As Control
            For Each co2 In pPanel.Controls

                ' ReDim Preserve can only grow the last dimension, so c_listap adds one column per
                ' selector. Row 0 holds ide_acabado and row 1 holds the tipo.
                ReDim Preserve c_listap(1, i)

                ' The selector at position m_indice is the changed one, so its labels and picture
                ' are refreshed from the chosen option.
                If TPanelAcabadoSel.m_indice = i Then
                    c_listap(0, i) = CType(co2, PanelAcabadoSel).m_ide_acabado
                    c_listap(1, i) = CType(co2, PanelAcabadoSel).m_tipo_acabado
                    ArrayOpciones.Add(CType(co2, PanelAcabadoSel).m_acabado_style)
                    ' ls_salida collects each selector's option position in panel order, for
                    ' example "L|0|3|1|" for three selectors.
                    ls_salida = ls_salida & TPanelAcabadoSel.m_posicion_opcion & "|"

                    CType(co2, PanelAcabadoSel).m_ide_opcion = p_PanelAcabado.m_ide_opcion
                    CType(co2, PanelAcabadoSel).m_posicion = p_PanelAcabado.m_posicion
                    CType(co2, PanelAcabadoSel).picAcabado.Image = p_PanelAcabado.PictureBox1.Image
                    CType(co2, PanelAcabadoSel).lblAcabado.Text = p_PanelAcabado.lblTextoAcabado.Text

                Else
                    c_listap(0, i) = CType(co2, PanelAcabadoSel).m_ide_acabado
                    c_listap(1, i) = CType(co2, PanelAcabadoSel).m_tipo_acabado
                    ArrayOpciones.Add(CType(co2, PanelAcabadoSel).m_acabado_style)

                    ls_salida = ls_salida & CType(co2, PanelAcabadoSel).m_posicion_opcion & "|"

                End If
                ' Array2Descrip holds "index|position" and Array3Descrip holds "part|finish label"
                ' for every selector. These take the style and finish slots in obtenerPrecio.
                Array2Descrip.Add(i & "|" & CType(co2, PanelAcabadoSel).m_posicion)
                Array3Descrip.Add(CType(co2, PanelAcabadoSel).lblParte.Text + "|" + CType(co2, PanelAcabadoSel).lblAcabado.Text) 'todas las opções seleccionadas
                i = i + 1

            Next
            'Recuperar los posiblesAcabados
            ArrayCondicionados = New ArrayList
            ArrayCondicionados2 = New ArrayList
            ' recuperarCondicionados fills two lists with the allowed acabado_style values, the
            ' first for "Parte" selectors and the second for "estilo" ones.
            recuperarCondicionados(c_listap, ArrayOpciones, ls_salida.Trim, ArrayCondicionados, ArrayCondicionados2)

            ' "Parte" selectors are checked against the first returned list and "estilo" ones
            ' against the second. This loop sets or clears m_oculto_condicionado on each pass.
            For Each co3 In pPanel.Controls 'Actualizar 
                If CType(co3, PanelAcabadoSel).m_tipo_acabado = "Parte" Then
                    CType(co3, PanelAcabadoSel).m_oculto_condicionado = Not ArrayCondicionados.Contains(CType(co3, PanelAcabadoSel).m_acabado_style)
                ElseIf CType(co3, PanelAcabadoSel).m_tipo_acabado = "estilo" Then
                    CType(co3, PanelAcabadoSel).m_oculto_condicionado = Not ArrayCondicionados2.Contains(CType(co3, PanelAcabadoSel).m_acabado_style)
                End If
            Next

            ' A selector is shown only when none of its three hide flags is set.
            For Each co4 In pPanel.Controls 'Visivles
                Dim visible1 As Boolean = True
                If CType(co4, PanelAcabadoSel).m_oculto_condicionado Then
                    visible1 = False
                End If
                If CType(co4, PanelAcabadoSel).m_oculto_un_solo_acabado Then
                    visible1 = False
                End If
                If CType(co4, PanelAcabadoSel).m_parte_no_muestra Then
                    visible1 = False
                End If

                If visible1 = True Then
                    CType(co4, PanelAcabadoSel).Visible = True

                Else
                    CType(co4, PanelAcabadoSel).Visible = False

                End If

            Next
            'Llamar obtener Precio
            mcmds = AppGlobals.AppData.gg_cnCatalogo.CreateCommand
            Dim ArrayListaOpciones As New ArrayList
            ' Repricing starts from resumen_orig, so summaries from earlier selections do not pile
            ' up.
            resumen_nuevo = miOpcCom.resumen_orig
            result_prec = obtenerPrecio(miOpcCom.id_entidad, miOpcCom.codigo, resumen_nuevo, miOpcCom.descripcion, 2,
                                        Array2Descrip, Array3Descrip, miOpcCom.ancho, miOpcCom.fondo, miOpcCom.alto, mcmds, ArrayListaOpciones,
                                         g_catalogoDLS, Nothing)
            mcmds.Dispose()


            miOpcCom.GetFlowLayoutPanel1.Controls.Clear()
            ' The price header is rebuilt from the new price and the list obtenerPrecio returned.
            miOpcCom.GetFlowLayoutPanel1.Controls.Add(BuildPriceHeaderPanel(result_prec, ArrayListaOpciones))
            miOpcCom.precio = result_prec
            miOpcCom.resumen = resumen_nuevo
            miOpcCom.GetLblPanelInfo.Text = miOpcCom.codigo + "-" + miOpcCom.resumen


        Catch ex As Exception
            ' As in LoadFinishOptions, failures are only logged, leaving whatever was already
            ' updated in place.
            escribirFicheroLog(ex.TargetSite.Name + " --> " + ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Hides the option list and disposes every option, the same emptying loop that
    ''' LoadFinishOptions runs first.
    ''' </summary>
    Private Sub HideFinishPanel(sender As Object, e As EventArgs)
        ListPanel.Visible = False
        Do While GetCatalogFlowPanel.Controls.Count > 0
            GetCatalogFlowPanel.Controls(0).Dispose()
        Loop
    End Sub
    ''' <summary>
    ''' Returns the image of the first _Acabados row for ideAcabado that has exactly one
    ''' CatalogoImagen match. Otherwise, or on any exception, it returns LargeImages image 0.
    ''' </summary>
    Private Function GetElementImage(ByVal ideAcabado As Integer) As System.Drawing.Image
        Dim mierasgoImagenPB As System.Drawing.Image
        Dim minuevabmpI As Bitmap
        Dim ms As MemoryStream
        Dim Abinario_imagen() As Byte
        Try
            'Buscar Acabado ide_Acabado
            Dim MdRows() As DataRow
            MdRows = _catalogDataSet.Tables("_Acabados").Select("ide_acabado = " + ideAcabado.ToString)
            Dim misDatarowImagen As DataRow
            For Each misDatarowImagen In MdRows
                'Buscar imagen
                Dim oDRowImage() As DataRow
                ' id_imagen is joined into the DataTable filter text, so a row whose lookup finds
                ' zero or several images is skipped and the next row is tried.
                oDRowImage = _catalogDataSet.Tables("CatalogoImagen").Select("identificador_imagen = " & misDatarowImagen.Item("id_imagen"))

                If oDRowImage.Length = 1 Then
                    Abinario_imagen = descomprimir(oDRowImage(0).Item("Imagen"))
                    If Abinario_imagen Is Nothing Then
                        Abinario_imagen = oDRowImage(0).Item("Imagen")
                    End If
                    ms = New MemoryStream(Abinario_imagen)
                    minuevabmpI = New Bitmap(ms)
                    mierasgoImagenPB = minuevabmpI
                    Return mierasgoImagenPB
                End If
            Next
            minuevabmpI = LargeImages.Images(0) 'imagen por defecto
            mierasgoImagenPB = minuevabmpI

        Catch ex As Exception
            minuevabmpI = LargeImages.Images(0) 'imagen por defecto
            mierasgoImagenPB = minuevabmpI
        End Try
        Return mierasgoImagenPB
    End Function

End Class
End Namespace
