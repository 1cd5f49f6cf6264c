' Builds a printable catalog report on a background thread and shows it in a Crystal Reports
' viewer. btnImprimir_Click creates an empty dsCatalogo, and imprimirListado starts a thread that
' runs proceso. proceso works out a progress denominator and then calls recursividadFiltros. That
' method walks the catalogo_filtros rows one level at a time. Type-1 rows push a heading and
' recurse. Type-2 and type-3 rows add rows to the "tecnica" and "catalogo" tables, with images and
' price strings built from recuperarAcabadosElemento or recuperarAcabadosGrupo, obtenerPrecio and
' DlsData. The worker touches controls only through the Invoke wrappers, and FormClosing aborts
' it.
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO
Imports CrystalDecisions.Shared
Imports App.Text
Namespace nspaceLannerix
''' <summary>
''' Form whose fields hold the print options, the title stack and the per-row part lists that the
''' report-building methods share while the worker thread runs.
''' </summary>
Public Class frmImprimirCatalogo

    ''' <summary>
    ''' One part/finish entry of an element, filled by recuperarAcabadosElemento into ar_parte;
    ''' indice counts from 1 and posicion is always 0 there.
    ''' </summary>
    Structure g_strucElemento
        Public [ref] As String
        Public no_muestra As Boolean
        Public indice, posicion As Integer
        Public parte, acabado As String
    End Structure

    ''' <summary>
    ''' One part/finish entry of a group, filled by recuperarAcabadosGrupo into ar_acabado; indice
    ''' is the row index within the group's temporary table, starting at 0.
    ''' </summary>
    Structure g_strucGrupo
        Public [ref] As String
        Public no_muestra As Boolean
        Public indice, posicion As Integer
        Public parte, acabado As String
    End Structure

    ''' <summary>
    ''' Number of filter rows visited so far, over every recursion level, hidden rows included; it
    ''' is the numerator of the progress bar and is reset at the start of proceso.
    ''' </summary>
    Private m_numRegistros As Integer = 0
    Private m_experimentoSaltado As Boolean = False
    ''' <summary>
    ''' Denominator of the progress percentage, summed in proceso from catalogo_tipos_filtros.
    ''' </summary>
    Private m_numRegToImport As Integer = 0

    'El hilo está procesando la información para rendir los datos y crear los subinformes
    Public g_hilo As System.Threading.Thread

    ''' <summary>
    ''' Joined to g_nombre_catalogo with a space and trimmed to form the report parameter "remite".
    ''' </summary>
    Public g_nombre_fabricante As String = ""
    Public g_nombre_catalogo As String = ""

    ''' <summary>
    ''' Stack of translated headings of the enclosing type-1 filters: pushed before recursing into a
    ''' level and popped after, so each row sees only its own ancestors.
    ''' </summary>
    Private m_conjuntoLocalizadores As ArrayList
    ''' <summary>
    ''' Dataset the report is bound to; a new one is created on every print click, so rows never
    ''' carry over between prints.
    ''' </summary>
    Private m_dscatalogo As dsCatalogo

    ''' <summary>
    ''' When True, no_mostrar columns are read and can hide parts, and recuperarAcabadosElemento
    ''' orders by no_mostrar; when False, every no_muestra stays False unless another rule sets it.
    ''' </summary>
    Public g_campo_no_muestra As Boolean = False
    ''' <summary>
    ''' Read in the type-3 branch together with a zero group price.
    ''' </summary>
    Public g_acum_prec_ele_gru As Boolean = False
    ''' <summary>
    ''' When True, recuperarAcabadosGrupo collects piece indices per ref_acabado into a Hashtable.
    ''' </summary>
    Public g_partes_agrupadas As Boolean = False
    ''' <summary>
    ''' Must already hold the tables elemento_acabado_img, acabados_referencia_id, piezas_ref,
    ''' imagenes_ref, grupos_extr_piezas and piezas_extr_esp; the lookups that read them swallow
    ''' errors, so a missing table leaves the part lists empty.
    ''' </summary>
    Public DlsData As DataSet

    ''' <summary>
    ''' Passed to every obtenerPrecio call and written as the "clave" of each top-level heading row.
    ''' </summary>
    Public g_catalogoDLS As String = "PROMO"

    ''' <summary>
    ''' Replaced with a new list for every type-2 row, just before recuperarAcabadosElemento appends
    ''' to it.
    ''' </summary>
    Private ar_parte As ArrayList
    ''' <summary>
    ''' Replaced with a new list for every type-3 row, just before recuperarAcabadosGrupo appends to
    ''' it.
    ''' </summary>
    Private ar_acabado As ArrayList

    Dim g_strSeparadorDecimal As String = ""

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Escape closes the form, which raises FormClosing and so aborts a running build; returning
    ''' False lets every key, Escape included, go on to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Try
            Select Case keyData
                Case Keys.Escape
                    Me.Close()
                Case Else
            End Select

            Return False
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("[frmImprimirCatalogo - salirFormulario() return] " & ex.TargetSite.Name & " - " & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Translates the form's control texts once on load; a failure is only logged, so the form
    ''' still opens.
    ''' </summary>
    Private Sub frmImprimirCatalogo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call DataLayer.DL_General.traducir(Me)

        Catch ex As Exception
            Call DataLayer.DL_General.escribirFicheroLog("[frmImprimirCatalogo - frmImprimirCatalogo_Load()] " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A fresh dataset here is the only reset of report content between prints.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Try

            m_dscatalogo = New dsCatalogo

            Call imprimirListado()

        Catch ex As Exception
            Call DataLayer.DL_General.escribirFicheroLog("[frmImprimirCatalogo - btnImprimir_Click()] " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs proceso on a separate thread so the form stays responsive; from now on controls may
    ''' only be changed through the Invoke wrappers.
    ''' </summary>
    Private Sub imprimirListado()
        Try

            g_hilo = New System.Threading.Thread(AddressOf proceso)

            g_hilo.Start()

        Catch ex As Exception
            Call DataLayer.DL_General.escribirFicheroLog("[frmImprimirCatalogo - imprimirListado()] " & ex.TargetSite.Name & " - " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Worker-thread body. It locks the inputs, computes the progress denominator, fills
    ''' m_dscatalogo through recursividadFiltros, shows the report modally on this same thread and
    ''' then gives the controls back. It returns True only after the viewer has been closed.
    ''' </summary>
    Private Function proceso() As Boolean
        Dim titulo As String = Nothing
        Try

            ' Inputs are disabled so no second thread can start and the checkboxes, which the
            ' recursion reads, cannot change during the build.
            Call controlEnabled(btnImprimir, False)
            Call controlEnabled(chkMostrarImagenes, False)
            Call controlEnabled(chkMostrarOcultos, False)
            Call controlVisible(Me.progressBarPanelMultiple, True)
            Call progressBarMaximun(Me.progressBarPanelMultiple, 100)
            Call progressBarMinimun(Me.progressBarPanelMultiple, 0)
            Call progressBarValue(Me.progressBarPanelMultiple, 0)

            m_numRegistros = 0

            ' Every query here and in the helpers uses this one shared connection, so it is opened
            ' once before the first adapter runs.
            If SharedState.gg_cnCatalogo.State <> ConnectionState.Open Then
                SharedState.gg_cnCatalogo.Open()
            End If

            Dim dsTipoFiltro As DataSet = New DataSet

            Dim daTipoFiltro As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM catalogo_tipos_filtros", SharedState.gg_cnCatalogo)

            daTipoFiltro.Fill(dsTipoFiltro, "catalogo_tipos_filtros")

            ' With hidden filters shown, every filter type counts toward the denominator;
            ' otherwise only types whose "mostrar" is true count. For example, 40 types of which
            ' 30 have mostrar gives 30.
            If Me.chkMostrarOcultos.Checked Then
                m_numRegToImport = dsTipoFiltro.Tables("catalogo_tipos_filtros").Rows.Count
            Else
                Dim filaTipoFiltro As DataRow
                For Each filaTipoFiltro In dsTipoFiltro.Tables("catalogo_tipos_filtros").Rows
                    If filaTipoFiltro("mostrar") Then
                        m_numRegToImport += 1
                    End If
                Next
            End If

            titulo = cambiarLetras(titulo)

            Dim dsFiltro As DataSet = New DataSet

            Dim daFiltro As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM catalogo_elementos_filtros_valores WHERE visible=1", SharedState.gg_cnCatalogo)
            daFiltro.Fill(dsFiltro, "catalogo_elementos_filtros_valores")

            Me.m_experimentoSaltado = False

            ' One command object serves the count below and is then passed through the recursion
            ' to obtenerPrecio.
            Dim cbRef As OleDbCommand = SharedState.gg_cnCatalogo.CreateCommand

            Dim minNumFiltros As Integer
            ' The value returned by this count is what the first recursive query uses as its
            ' "nivel".
            cbRef.CommandText = "SELECT COUNT( * ) FROM catalogo_filtros where nivel=0"
            minNumFiltros = cbRef.ExecuteScalar

            ' Empty heading stack at the top of the tree.
            m_conjuntoLocalizadores = New ArrayList

            ' recursividadFiltros returns False only when its Catch runs. In that case no report
            ' is built, and the controls are given back for another print.
            If Not (recursividadFiltros(minNumFiltros, cbRef, "SPANISH")) Then
                Call controlEnabled(btnImprimir, True)
                Call controlEnabled(chkMostrarImagenes, True)
                Call controlEnabled(chkMostrarOcultos, True)
                Call controlVisible(Me.progressBarPanelMultiple, False)
                Return False
            End If

            ' The report reads only the "catalogo" and "tecnica" rows added during the recursion.
            Dim informeCatalogo As listadoCatalogo = New listadoCatalogo
            informeCatalogo.SetDataSource(m_dscatalogo)

            Dim view As frmImprimir = New frmImprimir()

            ' Two discrete parameters are passed. For example, an empty manufacturer name and a
            ' catalog named "X" give " X", which Trim turns into the remite "X".
            Dim paramFields As New CrystalDecisions.Shared.ParameterFields
            Dim pfRemite As New CrystalDecisions.Shared.ParameterField
            Dim pdvRemite As New CrystalDecisions.Shared.ParameterDiscreteValue
            pfRemite.ParameterFieldName = "remite"
            Dim remite As String = (g_nombre_fabricante + " " + g_nombre_catalogo).Trim()
            pdvRemite.Value = remite
            pfRemite.CurrentValues.Add(pdvRemite)
            paramFields.Add(pfRemite)

            Dim pfVisualizarFotos As New CrystalDecisions.Shared.ParameterField
            Dim pdvVisualizarFotos As New CrystalDecisions.Shared.ParameterDiscreteValue

            pfVisualizarFotos.ParameterFieldName = "visualizarFotos"

            ' When this is False, the rows already carry no images, since the recursion stored
            ' Nothing.
            Dim visualizarFoto As Boolean = chkMostrarImagenes.Checked
            pdvVisualizarFotos.Value = visualizarFoto

            pfVisualizarFotos.CurrentValues.Add(pdvVisualizarFotos)
            paramFields.Add(pfVisualizarFotos)

            view.ReportViewer.ParameterFieldInfo = paramFields

            view.ReportViewer.ReportSource = informeCatalogo

            view.ReportViewer.EnableToolTips = False

            view.Text = "Catalogo"

            ' ShowDialog blocks the worker thread until the viewer is closed; only then is memory
            ' released and the form's controls restored.
            view.ShowDialog()
            Call DataLayer.DL_General.liberaMemoria()

            Call controlEnabled(btnImprimir, True)
            Call controlEnabled(chkMostrarImagenes, True)
            Call controlEnabled(chkMostrarOcultos, True)
            Call controlVisible(Me.progressBarPanelMultiple, False)
            Call controlText(Me.lblPanelMultiple2, "")
            Call progressBarValue(Me.progressBarPanelMultiple, 0)

            Return True

        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            ' An abort raised by FormClosing is caught by the clause above and ends the thread
            ' without a message. All other errors are logged and shown, and the controls are
            ' given back for another print.
            DataLayer.DL_General.escribirFicheroLog(ex.ToString)
            MessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call controlEnabled(btnImprimir, True)
            Call controlEnabled(chkMostrarImagenes, True)
            Call controlEnabled(chkMostrarOcultos, True)
            Call controlVisible(Me.progressBarPanelMultiple, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the filter rows whose nivel equals ncivel, in orden_visualizacion order. Each row
    ''' advances the progress bar, may be skipped as hidden, and is then handled by its "filtro"
    ''' type: 1 pushes a heading and recurses into the level held in its "ncivel" column, 2 adds a
    ''' "tecnica" row and 3 adds a "catalogo" row. Nested calls' results are ignored, so only this
    ''' call's own Catch makes it return False.
    ''' </summary>
    Private Function recursividadFiltros(ByVal ncivel As Integer, ByVal cb As OleDbCommand, Optional ByVal idioma As String = "SPANISH") As Boolean
        Dim dsFiltro As DataSet = New DataSet
        Try

            Dim nivel As Integer = 1

            ' The level is joined into the SQL as a plain integer.
            Dim daFiltro As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM catalogo_filtros where nivel=" & CStr(ncivel) & " ORDER BY orden_visualizacion", SharedState.gg_cnCatalogo)
            daFiltro.Fill(dsFiltro, "catalogo_filtros")

            Dim a_locali As ArrayList = New ArrayList

            For Each rowF As DataRow In dsFiltro.Tables("catalogo_filtros").Rows

                ' Counted before the hidden check, so skipped rows still move the bar.
                Me.m_numRegistros += 1

                Dim porcentaje As Integer
                ' Example: 15 rows visited with a denominator of 60 gives 1500/60 = 25. With a
                ' denominator of 0 the Double result is infinite or NaN, the Integer conversion
                ' throws, and the Catch ends this level with False.
                porcentaje = (Me.m_numRegistros * 100) / Me.m_numRegToImport

                ' Values above 100 are capped; progressBarValue would also ignore any value above
                ' Maximum.
                If porcentaje > 100 Then
                    Me.progressBarValue(Me.progressBarPanelMultiple, 100)
                Else
                    Me.progressBarValue(Me.progressBarPanelMultiple, (Me.m_numRegistros * 100) / Me.m_numRegToImport)
                End If

                ' Hidden rows are kept only when the "show hidden" box is checked.
                If Not Me.chkMostrarOcultos.Checked Then
                    If rowF("no_mostrar") Then
                        Continue For
                    End If
                End If

                ' Values other than 1, 2 and 3 fall through the Select and add nothing.
                Dim indexFiltro As Integer = rowF("filtro")
                Select Case indexFiltro
                    Case 1
                        Dim titulo As String
                        titulo = traducir("g_elemento", rowF("g_elemento"), rowF("DESCRIPCION"), idioma)
                        titulo = cambiarLetras(titulo)

                        ' The heading is pushed before recursing so child rows include it in their
                        ' titles.
                        Me.m_conjuntoLocalizadores.Add(titulo)
                        Dim strTitulo As String

                        strTitulo = "SELECCIONE ELEMENTO("

                        For Each s As String In Me.m_conjuntoLocalizadores
                            strTitulo &= s & ") ("
                        Next

                        ' Only a heading at stack depth 1, that is one with no enclosing heading,
                        ' gets its own "catalogo" row, keyed by g_catalogoDLS, with the title in
                        ' both t1 and t2.
                        If Me.m_conjuntoLocalizadores.Count = 1 Then
                            Dim rowdsc As DataRow = m_dscatalogo.Tables("catalogo").NewRow
                            rowdsc("clave") = "PROMO"
                            rowdsc("descripcion") = ""
                            rowdsc("t1") = Me.m_conjuntoLocalizadores(0)
                            rowdsc("t2") = Me.m_conjuntoLocalizadores(0)
                            Me.m_dscatalogo.Tables("catalogo").Rows.Add(rowdsc)
                        End If

                        If strTitulo.EndsWith(", ") Then
                            strTitulo = strTitulo.Substring(0, strTitulo.Length - 1)
                        End If

                        Call controlText(Me.lblPanelMultiple2, titulo)

                        ' Recurses into the level named by this row; the call returns only after
                        ' the whole subtree has been added.
                        Me.recursividadFiltros(rowF("ncivel"), cb, idioma)

                        ' Pop after the subtree, so the next sibling starts from the same
                        ' ancestors.
                        If Me.m_conjuntoLocalizadores.Count > 0 Then
                            Me.m_conjuntoLocalizadores.RemoveAt(Me.m_conjuntoLocalizadores.Count - 1)
                        End If

                    Case 2
                        Call controlText(Me.lblPanelMultiple2, "TÉCNICA:" & cambiarLetras(rowF("g_tecnica")))
                        Dim titulot As String

                        ' Example: with stack ["A","B"] the loop gives "SELECCIONE ELEMENTO( A, B,
                        ' ", and trimming one character leaves "SELECCIONE ELEMENTO( A, B,". An
                        ' empty stack leaves "SELECCIONE ELEMENTO( " unchanged.
                        titulot = "SELECCIONE ELEMENTO( "

                        For Each s As String In Me.m_conjuntoLocalizadores
                            titulot &= s & ", "
                        Next

                        If titulot.EndsWith(", ") Then
                            titulot = titulot.Substring(0, titulot.Length - 1)
                        End If

                        Dim rowdsc As DataRow = Me.m_dscatalogo.Tables("tecnica").NewRow

                        rowdsc("tecnica") = rowF("g_tecnica")

                        rowdsc("descripcion") = traducir("g_tecnica", rowF("g_tecnica"), rowF("DESCRIPCION"), idioma)

                        rowdsc("t1") = titulot

                        rowdsc("remite") = ""

                        ' descomprimir is tried first; when it returns Nothing, the stored bytes
                        ' are used as they are.
                        If chkMostrarImagenes.Checked Then
                            Dim imagen() As Byte = DataLayer.DL_General.descomprimir(CType(rowF("imagen"), Byte()))
                            If imagen Is Nothing Then
                                imagen = CType(rowF("imagen"), Byte())
                            End If
                            rowdsc("imagen") = imagen
                        Else
                            rowdsc("imagen") = Nothing
                        End If

                        ' New list per technique row, because recuperarAcabadosElemento only
                        ' appends and swallows its own errors, which may leave the list empty or
                        ' partly filled.
                        ar_parte = New ArrayList
                        recuperarAcabadosElemento(dsFiltro, rowF)

                        Dim partesElemento As ArrayList = New ArrayList
                        Dim indicesElemento As ArrayList = New ArrayList
                        Dim acabadosElemento As ArrayList = New ArrayList
                        Dim precioElemento As Double = 0

                        ' Only the first visible entry of each part is kept, giving parallel
                        ' lists. For example, (P1, finish 5, indice 1), (P1, 7, 2) and (P2, 3, 3)
                        ' give indices "1-0","3-0" and finishes "P1-5","P2-3".
                        For Each acabado As g_strucElemento In ar_parte
                            If Not acabado.no_muestra Then
                                If partesElemento.Contains(acabado.parte) Then
                                    Continue For
                                End If
                                indicesElemento.Add(CStr(acabado.indice) & "-" & CStr(acabado.posicion))
                                acabadosElemento.Add(acabado.parte & "-" & acabado.acabado)
                                partesElemento.Add(acabado.parte)
                            End If
                        Next

                        Dim preciosTotales As ArrayList = New ArrayList
                        Dim preciosAcabados As ArrayList = New ArrayList
                        Dim refsDependientes As ArrayList = New ArrayList

                        ' Mode 2 returns the element price; the preciosAcabados list passed in is
                        ' read afterwards for the finish prices.
                        precioElemento = DataLayer.DL_General.obtenerPrecio(rowF("g_elemento"), rowF("g_tecnica"), rowF("descripcion").ToString, rowF("localizador").ToString, 2, indicesElemento, acabadosElemento, 0, 0, 0, cb, preciosAcabados, g_catalogoDLS, refsDependientes)

                        ' Distinct positive finish prices, plus the element price even when it is
                        ' 0, sorted ascending and joined by spaces. For example, finish prices
                        ' 12.5, 0, 12.5, 9 and element price 10 give 9, 10, 12.5, each formatted
                        ' by cambioSeparadorDec.
                        Dim preciosDistintos As ArrayList = New ArrayList
                        For Each precioAcabado As Double In preciosAcabados
                            If precioAcabado > 0 AndAlso Not preciosDistintos.Contains(precioAcabado) Then
                                preciosDistintos.Add(precioAcabado)
                            End If
                        Next

                        If Not preciosDistintos.Contains(precioElemento) Then
                            preciosDistintos.Add(precioElemento)
                        End If

                        preciosDistintos.Sort()

                        Dim strPrecios As String = ""
                        For Each precio As Double In preciosDistintos
                            strPrecios = strPrecios & DataLayer.DL_General.cambioSeparadorDec(CStr(precio)) & " "
                        Next

                        rowdsc("precio") = strPrecios.Trim()

                        m_dscatalogo.Tables("tecnica").Rows.Add(rowdsc)

                    Case 3
                        Call controlText(Me.lblPanelMultiple2, "REFERENCIA:" & cambiarLetras(rowF("ref")))
                        Dim titulor As String

                        ' Plain join of the headings: ["A","B"] gives "A, B," and an empty stack
                        ' gives "".
                        titulor = ""

                        For Each s As String In Me.m_conjuntoLocalizadores
                            titulor &= s & ", "
                        Next

                        If titulor.EndsWith(", ") Then
                            titulor = titulor.Substring(0, titulor.Length - 1)
                        End If

                        Dim rowcat As DataRow = Me.m_dscatalogo.Tables("catalogo").NewRow

                        rowcat("ref") = rowF("ref")

                        ' The description is translated through the element table using this row's
                        ' g_elemento.
                        rowcat("descripcion") = traducir("g_elemento", rowF("g_elemento"), rowF("DESCRIPCION"), idioma)

                        rowcat("t1") = titulor

                        rowcat("remite") = ""

                        If chkMostrarImagenes.Checked Then
                            Dim imagenGrupo() As Byte = DataLayer.DL_General.descomprimir(CType(rowF("imagen"), Byte()))
                            If imagenGrupo Is Nothing Then
                                imagenGrupo = CType(rowF("imagen"), Byte())
                            End If
                            rowcat("imagen") = imagenGrupo
                        Else
                            rowcat("imagen") = Nothing
                        End If

                        ' New list per reference row; recuperarAcabadosGrupo appends one entry per
                        ' piece of every group of this element.
                        ar_acabado = New ArrayList
                        recuperarAcabadosGrupo(dsFiltro, rowF)

                        Dim partesGrupo As ArrayList = New ArrayList
                        Dim indicesGrupo As ArrayList = New ArrayList
                        Dim acabadosGrupo As ArrayList = New ArrayList
                        Dim precioGrupo As Double = 0

                        ' Same first-visible-entry-per-part rule as for techniques, applied to
                        ' group entries.
                        For Each grupo As g_strucGrupo In ar_acabado
                            If Not grupo.no_muestra Then
                                If partesGrupo.Contains(grupo.parte) Then
                                    Continue For
                                End If
                                indicesGrupo.Add(CStr(grupo.indice) & "-" & CStr(grupo.posicion))
                                acabadosGrupo.Add(grupo.parte & "-" & grupo.acabado)
                                partesGrupo.Add(grupo.parte)
                            End If
                        Next

                        Dim preciosTotalesGrupo As ArrayList = New ArrayList
                        Dim preciosAcabadosGrupo As ArrayList = New ArrayList
                        Dim refsDependientesGrupo As ArrayList = New ArrayList

                        ' Mode 3 takes g_tabla and n_conjunto in place of the technique fields;
                        ' the preciosAcabadosGrupo list is read afterwards.
                        precioGrupo = DataLayer.DL_General.obtenerPrecio(rowF("g_elemento"), rowF("ref"), rowF("g_tabla").ToString, rowF("n_conjunto").ToString, 3, indicesGrupo, acabadosGrupo, 0, 0, 0, cb, preciosAcabadosGrupo, g_catalogoDLS, refsDependientesGrupo)

                        If precioGrupo = 0 Or g_acum_prec_ele_gru Then
                            For Each grupo As g_strucGrupo In ar_acabado
                                indicesGrupo = New ArrayList
                                acabadosGrupo = New ArrayList
                            Next
                        Else
                            preciosTotalesGrupo.Add(precioGrupo)
                        End If

                        ' Built exactly like the technique price string: distinct positive finish
                        ' prices plus the group price, sorted ascending and space-separated.
                        Dim preciosDistintosGrupo As ArrayList = New ArrayList
                        For Each precioAcabado As Double In preciosAcabadosGrupo
                            If precioAcabado > 0 AndAlso Not preciosDistintosGrupo.Contains(precioAcabado) Then
                                preciosDistintosGrupo.Add(precioAcabado)
                            End If
                        Next

                        If Not preciosDistintosGrupo.Contains(precioGrupo) Then
                            preciosDistintosGrupo.Add(precioGrupo)
                        End If

                        preciosDistintosGrupo.Sort()

                        Dim strPreciosGrupo As String = ""
                        For Each precio As Double In preciosDistintosGrupo
                            strPreciosGrupo = strPreciosGrupo & DataLayer.DL_General.cambioSeparadorDec(CStr(precio)) & " "
                        Next

                        rowcat("precio") = strPreciosGrupo.Trim()

                        m_dscatalogo.Tables("catalogo").Rows.Add(rowcat)

                End Select
            Next

            ' Reached only when every row of this level has been handled without an exception
            ' escaping.
            Return True

        Catch ex As Exception
            ' After logging, the function ends without assigning a result, so it returns False.
            Call DataLayer.DL_General.escribirFicheroLog(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Finds the parts and finishes of one element for the row's ref and g_tabla. It keeps one row
    ''' per g_pieza_dep, marks rows hidden by their no_mostrar flag or by having at most one image
    ''' row, and appends one g_strucElemento per kept row to ar_parte. Exceptions are swallowed, so
    ''' ar_parte may stay partly filled.
    ''' </summary>
    Public Sub recuperarAcabadosElemento(ByVal p_ds As DataSet, ByVal p_fila As DataRow)
        Dim ferch As Bitmap = Nothing
        Dim indice As Integer = 1

        Try

            Dim dsacb As DataSet = New DataSet
            Dim dfacab As OleDbDataAdapter

            ' The ORDER BY decides which row of each g_pieza_dep comes first, and the first row is
            ' the one kept below.
            If g_campo_no_muestra Then
                dfacab = New OleDbDataAdapter("Select pieza_extr.*,piezas_extr_esp.parte,piezas_extr_esp.g_acabado From pieza_extr left join piezas_extr_esp on piezas_extr_esp.g_pieza=pieza_extr.g_pieza where piezas_extr_esp.ref=? and pieza_extr.g_tabla=? order by piezas_extr_esp.no_mostrar", SharedState.gg_cnCatalogo)
            Else
                dfacab = New OleDbDataAdapter("Select pieza_extr.*,piezas_extr_esp.parte,piezas_extr_esp.g_acabado From pieza_extr left join piezas_extr_esp on piezas_extr_esp.g_pieza=pieza_extr.g_pieza where piezas_extr_esp.ref=? and pieza_extr.g_tabla=? order by piezas_extr_esp.g_acabado", SharedState.gg_cnCatalogo)
            End If
            ' OleDb binds "?" markers by position, so these two parameters must be added in query
            ' order: ref, then g_tabla.
            dfacab.SelectCommand.Parameters.AddWithValue("@ref", p_fila("ref").ToString)
            dfacab.SelectCommand.Parameters.AddWithValue("@g_tabla", p_fila("g_tabla").ToString)

            dfacab.Fill(dsacb, "acabados")

            ' Clone copies only the schema; this table collects the first row seen for each
            ' g_pieza_dep.
            Dim drrtemp As DataTable = dsacb.Tables("acabados").Clone
            Dim count As Integer = 0

            Dim filaAcabado As DataRow

            Dim arrRefRow() As DataRow

            Dim borrar As Boolean

            For Each filaAcabado In dsacb.Tables("acabados").Rows

                borrar = False

                If g_campo_no_muestra Then
                    If filaAcabado("no_mostrar") Then
                        borrar = True
                    End If
                End If

                ' A finish with one image row or none is marked for hiding.
                arrRefRow = DlsData.Tables("elemento_acabado_img").Select("ref_acabado=" & filaAcabado("ref_acabado"))
                If arrRefRow.Length <= 1 Then
                    borrar = True
                End If

                ' Duplicate check by g_pieza_dep compared as quoted text.
                arrRefRow = drrtemp.Select("g_pieza_dep='" & filaAcabado("g_pieza_dep") & "'")
                If arrRefRow.Length = 0 Then
                    ' The hide flag is written back only when the no_mostrar column is in use;
                    ' otherwise borrar has no effect.
                    If g_campo_no_muestra Then
                        filaAcabado("no_mostrar") = borrar
                    End If

                    ' ImportRow copies the row, including the no_mostrar value just set.
                    drrtemp.ImportRow(filaAcabado)
                    count = count + 1
                End If
            Next

            'recuperacion de acabado(s) para la ref= catalogo_elementos_filtros_valores.localizador parte=piezas_extr_esp.parte, acabado= piezas_extr_esp.g_acabado
            Dim v_acabado As g_strucElemento = New g_strucElemento
            Dim posicion As Integer = 0

            For Each drr As DataRow In drrtemp.Rows
                v_acabado.ref = p_fila("ref")
                v_acabado.parte = drr("parte")
                v_acabado.acabado = drr("g_acabado")
                ' indice runs 1, 2, 3… in the kept-row order.
                v_acabado.indice = indice
                v_acabado.posicion = 0
                If g_campo_no_muestra Then
                    v_acabado.no_muestra = drr("no_mostrar")
                End If

                ar_parte.Add(v_acabado)
                indice = indice + 1
                posicion = posicion + 1
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collects part/finish entries for every extra group of the row's element. Groups come from
    ''' grupos_extr in g_grupo_extr order. Each group's pieces are loaded into dTablax, and one
    ''' g_strucGrupo per piece is appended to ar_acabado. The finish comes from the first piezas_ref
    ''' image in DlsData, and pieces without a reference id are hidden. Exceptions are swallowed.
    ''' </summary>
    Public Sub recuperarAcabadosGrupo(ByVal p_ds As DataSet, ByVal p_fila As DataRow)
        Dim acabadoGrupo As String = ""
        Dim dfacab As OleDbDataAdapter
        Dim partes As ArrayList
        Dim hti As Hashtable
        Dim partesAgregadas As ArrayList
        Dim dsGrupos As DataSet
        Dim parte As String = ""
        Dim ferch_g As Bitmap = Nothing
        Dim indice As Integer = 0
        Dim posicion As Integer = 0
        Dim msImagen As MemoryStream
        Dim img() As Byte
        Dim filaPieza As DataRow
        Dim filasRef() As DataRow
        Dim x, y As Integer
        Dim sinReferencia As Boolean
        Dim objDetalle As g_strucGrupo
        Dim drrf() As DataRow
        Dim filasImg() As DataRow

        Try

            ' Temporary schema that rellenaTablaTemporalPiezasGrupo fills; one table is reused for
            ' every group.
            Dim dTablax As DataTable = New DataTable("gru")

            dTablax.Columns.Add(New DataColumn("g_pieza", System.Type.GetType("System.Int32")))
            dTablax.Columns.Add(New DataColumn("indice", System.Type.GetType("System.Int16")))
            dTablax.Columns.Add(New DataColumn("posicion", System.Type.GetType("System.Int16")))
            dTablax.Columns.Add(New DataColumn("parte", System.Type.GetType("System.String")))
            dTablax.Columns.Add(New DataColumn("imagen", System.Type.GetType("System.Byte[]")))
            dTablax.Columns.Add(New DataColumn("no_mostrar", System.Type.GetType("System.Boolean")))

            dsGrupos = New DataSet
            partesAgregadas = New ArrayList
            hti = New Hashtable

            dfacab = New OleDbDataAdapter("Select * from grupos_extr where g_elemento=? order by g_grupo_extr", SharedState.gg_cnCatalogo)
            dfacab.SelectCommand.Parameters.AddWithValue("@g_elemento", p_fila("g_elemento"))
            dfacab.Fill(dsGrupos, "grupos_extr")

            For Each rowGrupo As DataRow In dsGrupos.Tables("grupos_extr").Rows

                ' Cleared per group, so indices restart at 0 for each group.
                dTablax.Rows.Clear()

                'crea la tabla temporal dTablax que contiene las piezas del grupo
                rellenaTablaTemporalPiezasGrupo(rowGrupo("g_grupo_extr"), dTablax)

                Dim matrizPartes As String(,) = Nothing
                Dim arra As ArrayList = New ArrayList
                Dim t_desc_parte As String = "---"
                indice = 0
                partes = New ArrayList

                For i As Integer = 0 To dTablax.Rows.Count - 1
                    filaPieza = dTablax.Rows(i)

                    If partesAgregadas.Contains(filaPieza("parte")) Then
                        Continue For
                    End If

                    ' Maps each ref_acabado to the first piece's indice, then appends "%" and the
                    ' posicion of later pieces. For example, first indice 2 and later posiciones 3
                    ' and 5 give "2%3%5".
                    If Me.g_partes_agrupadas Then

                        drrf = Me.DlsData.Tables("acabados_referencia_id").Select("g_pieza_dep=" & filaPieza("g_pieza"))

                        If drrf.Length > 0 Then
                            If hti.ContainsKey(drrf(0)("ref_acabado")) Then
                                hti(drrf(0)("ref_acabado")) = hti(drrf(0)("ref_acabado")) & "%" & filaPieza("posicion")
                            Else
                                hti.Add(drrf(0)("ref_acabado"), filaPieza("indice"))
                            End If
                        End If
                    End If

                    x = 0
                    y = 0
                    sinReferencia = False

                    ' The piece's reference rows are sorted by posicion so that filasRef(0) is the
                    ' lowest position.
                    filasRef = Me.DlsData.Tables("piezas_ref").Select("g_pieza=" & filaPieza("g_pieza"), "posicion")
                    If filasRef.Length = 1 Then 'no poseen referencia id
                        sinReferencia = True
                    ElseIf filasRef.Length > 1 Then
                        ' Image and finish are taken from the first reference id only.
                        ' acabadoGrupo is not reset per piece, so a piece with no image row keeps
                        ' the finish of an earlier piece.
                        filasImg = Me.DlsData.Tables("imagenes_ref").Select("ref_id=" & filasRef(0)("ref_id"))
                        If filasImg.Length > 0 Then
                            img = DataLayer.DL_General.descomprimir(CType(filasImg(0)("imagen"), Byte()))
                            If img Is Nothing Then
                                img = CType(filasImg(0)("imagen"), Byte())
                            End If
                            msImagen = New MemoryStream(img)
                            ferch_g = New Bitmap(msImagen)
                            acabadoGrupo = filasImg(0)("g_acabado")
                            x = filasImg(0)("ol")
                            y = filasImg(0)("of")
                        End If
                    End If

                    parte = filaPieza("parte")

                    objDetalle = New g_strucGrupo
                    objDetalle.ref = rowGrupo("ref")
                    ' A piece is hidden when its own no_mostrar is set (only when that column is
                    ' in use) or when it has no reference id.
                    If g_campo_no_muestra Then
                        If filaPieza("no_mostrar") Then objDetalle.no_muestra = True
                    End If
                    If sinReferencia Then
                        objDetalle.no_muestra = True
                    End If
                    ' indice is the position in this group's temporary table.
                    objDetalle.indice = i
                    objDetalle.posicion = 0
                    objDetalle.parte = parte
                    objDetalle.acabado = acabadoGrupo

                    ar_acabado.Add(objDetalle)
                Next

                If dsGrupos.Tables.Contains("gru_tmp") Then
                    dsGrupos.Tables.Remove("gru_tmp")
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills p_tabla with the pieces of one group in grupos_extr_piezas "posicion" order. Each
    ''' piece is expanded into all of its piezas_extr_esp rows, copying g_pieza, parte, indice and
    ''' posicion. no_mostrar is copied only when g_campo_no_muestra is set and is False otherwise.
    ''' Errors are swallowed, leaving the table partly filled.
    ''' </summary>
    Private Sub rellenaTablaTemporalPiezasGrupo(ByVal p_g_grupo_extr As Integer, ByRef p_tabla As DataTable)
        Dim filasEsp() As DataRow
        Dim filasGrupo() As DataRow
        Dim fila As DataRow

        Try
            filasGrupo = Me.DlsData.Tables("grupos_extr_piezas").Select("g_grupo_extr=" & CStr(p_g_grupo_extr), "posicion")

            For Each filaGrupo As DataRow In filasGrupo
                filasEsp = Me.DlsData.Tables("piezas_extr_esp").Select("g_pieza=" & filaGrupo("g_pieza"))

                For Each filaEsp As DataRow In filasEsp
                    fila = p_tabla.NewRow
                    fila("g_pieza") = filaEsp("g_pieza")
                    fila("parte") = filaEsp("parte")
                    fila("indice") = filaEsp("indice")
                    fila("posicion") = filaEsp("posicion")
                    If g_campo_no_muestra Then
                        fila("no_mostrar") = filaEsp("no_mostrar")
                    Else
                        fila("no_mostrar") = False
                    End If
                    p_tabla.Rows.Add(fila)
                Next
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up a translated description in the table named by language prefix plus a suffix chosen
    ''' by p_tabla. For example, "g_acabado", 4 and "SPANISH" run "select DESCRIPCION from
    ''' SPANISH_acabados where g_acabado=4". A null, DBNull or blank result, an unknown p_tabla or
    ''' any error returns p_des; "EN" returns p_des without querying.
    ''' </summary>
    Public Shared Function traducir(ByVal p_tabla As String, ByVal p_ide As Integer, ByVal p_des As String, Optional ByVal p_idioma As String = "SPANISH") As String
        Dim cb As System.Data.OleDb.OleDbCommand
        Dim resultado As Object = Nothing
        Try

            If p_idioma = "EN" Then
                traducir = p_des
                Exit Function
            End If

            ' Opens the shared connection only when it is fully Closed.
            If SharedState.gg_cnCatalogo.State = ConnectionState.Closed Then
                SharedState.gg_cnCatalogo.Open()
            End If

            cb = SharedState.gg_cnCatalogo.CreateCommand

            Select Case p_tabla

                Case "g_elemento"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_elemento where g_elemento=" & p_ide
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_pieza_op"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_g_pieza_op where g_pieza_op=" & p_ide
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_pieza"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_piezas where g_pieza=" & p_ide
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_acabado"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_acabados where g_acabado=" & CInt(p_ide)
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_chasis"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_chasis where g_chasis=" & CInt(p_ide)
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_mandos"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_mandos where g_mandos=" & CInt(p_ide)
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_desplegable"
                    cb.CommandText = "select DESCRIPCION from " & p_idioma & "_desplegable where g_desplegable=" & CInt(p_ide)
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case "g_tecnica"
                    ' This query selects every column; ExecuteScalar returns the first column of
                    ' the first row, whichever column that is.
                    cb.CommandText = "select * from " & p_idioma & "_tecnica_op where g_tecnica=" & CInt(p_ide)
                    resultado = cb.ExecuteScalar
                    If resultado IsNot DBNull.Value AndAlso resultado IsNot Nothing AndAlso resultado.ToString.Trim.Length > 0 Then
                        traducir = resultado.ToString.Trim
                        Exit Function
                    Else
                        traducir = p_des
                        Exit Function
                    End If

                Case Else
                    traducir = p_des
                    Exit Function
            End Select

        Catch ex As Exception
            traducir = p_des
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Replaces five accented letters with other accented forms, case-sensitively and at every
    ''' occurrence, since count -1 means all. For example, "Técnica" becomes "Têcnica"; only the
    ''' uppercase "Á" is mapped among capitals.
    ''' </summary>
    Private Function cambiarLetras(ByVal p_cadena As String) As String
        p_cadena = Replace(p_cadena, "é", "ê", 1, -1, CompareMethod.Binary)
        p_cadena = Replace(p_cadena, "á", "à", 1, -1, CompareMethod.Binary)
        p_cadena = Replace(p_cadena, "Á", "À", 1, -1, CompareMethod.Binary)
        p_cadena = Replace(p_cadena, "ú", "ü", 1, -1, CompareMethod.Binary)
        p_cadena = Replace(p_cadena, "í", "ï", 1, -1, CompareMethod.Binary)
        Return p_cadena

    End Function

    'Realizamos las llamadas a los delegados

    'Progress Bar Visible 
    Private Delegate Sub ProgressBarVisibleHandler(ByVal progress As ProgressBar, ByVal valor As Boolean)

    ''' <summary>
    ''' Every wrapper below follows one pattern: off the UI thread it calls itself again through
    ''' Invoke, which runs synchronously, so the worker waits; on the UI thread it sets the
    ''' property. A ThreadAbortException is ignored because FormClosing can abort the worker while
    ''' it waits inside Invoke; any other error is shown in a message box.
    ''' </summary>
    Public Sub progressBarVisible(ByVal progress As ProgressBar, ByVal valor As Boolean)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ProgressBarVisibleHandler(AddressOf progressBarVisible)

                Me.Invoke(d, New Object() {progress, valor})

            Else

                progress.Visible = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Progress Bar Minimum
    Private Delegate Sub ProgressBarMinimumHandler(ByVal progress As ProgressBar, ByVal valor As Integer)

    Public Sub progressBarMinimun(ByVal progress As ProgressBar, ByVal valor As Integer)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ProgressBarMinimumHandler(AddressOf progressBarMinimun)

                Me.Invoke(d, New Object() {progress, valor})

            Else

                progress.Minimum = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Progress Bar Maximum
    Private Delegate Sub ProgressBarMaximumHandler(ByVal progress As ProgressBar, ByVal valor As Integer)

    Public Sub progressBarMaximun(ByVal progress As ProgressBar, ByVal valor As Integer)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ProgressBarMaximumHandler(AddressOf progressBarMaximun)

                Me.Invoke(d, New Object() {progress, valor})

            Else

                progress.Maximum = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Progress Bar Value
    Private Delegate Sub ProgressBarValueHandler(ByVal progress As ProgressBar, ByVal valor As Integer)

    Public Sub progressBarValue(ByVal progress As ProgressBar, ByVal valor As Integer)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ProgressBarValueHandler(AddressOf progressBarValue)

                Me.Invoke(d, New Object() {progress, valor})

            Else
                ' A value above Maximum is silently ignored; one below Minimum makes the setter
                ' throw, and the error is shown in a message box.
                If progress.Maximum >= valor Then
                    progress.Value = valor
                End If

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Control Enabled
    Private Delegate Sub ControlEnabledHandler(ByVal control As Control, ByVal valor As Boolean)

    ''' <summary>
    ''' Used by proceso to lock and release the print button and both checkboxes.
    ''' </summary>
    Public Sub controlEnabled(ByVal control As System.Windows.Forms.Control, ByVal valor As Boolean)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ControlEnabledHandler(AddressOf controlEnabled)

                Me.Invoke(d, New Object() {control, valor})

            Else

                control.Enabled = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Control Visible
    Private Delegate Sub ControlVisibleHandler(ByVal control As Control, ByVal valor As Boolean)

    Public Sub controlVisible(ByVal control As System.Windows.Forms.Control, ByVal valor As Boolean)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ControlVisibleHandler(AddressOf controlVisible)

                Me.Invoke(d, New Object() {control, valor})

            Else

                control.Visible = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    'Control Text
    Private Delegate Sub ControlTextHandler(ByVal control As Control, ByVal valor As String)

    ''' <summary>
    ''' Shows the current heading, technique or reference while the tree is walked.
    ''' </summary>
    Public Sub controlText(ByVal control As System.Windows.Forms.Control, ByVal valor As String)

        Try

            'Llamada multihilo

            If Me.InvokeRequired Then

                Dim d As New ControlTextHandler(AddressOf controlText)

                Me.Invoke(d, New Object() {control, valor})

            Else

                control.Text = valor

            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

            MsgBox(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Aborting raises ThreadAbortException inside proceso, whose first Catch ends the thread
    ''' quietly. If no print was started, g_hilo is Nothing, and the resulting exception is
    ''' swallowed by the empty Catch, so the form still closes.
    ''' </summary>
    Private Sub frmImprimirCatalogo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            If g_hilo.IsAlive Then
                g_hilo.Abort()
            End If

        Catch ex1 As Threading.ThreadAbortException
            'Exepcion intencionadamente al abortar el hilo
        Catch ex As Exception

        End Try

    End Sub

End Class
End Namespace
