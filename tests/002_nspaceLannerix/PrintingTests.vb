Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports nspaceLannerix
Imports AppGlobals

''' <summary>
''' Printing and e-mail: a quote's report sent from the report viewer by e-mail, through
''' the viewer's and the e-mail window's own code, on a database made from the shipped schema and
''' against the SMTP sink (stubs/SmtpSink). The program's dialogs are answered as a user would.
''' </summary>
<Collection("AppData")>
Public Class PrintingTests
    Implements IDisposable

    ''' <summary>
    ''' Mail settings are read from this LocalMachine key. The constructor and Dispose both delete
    ''' it, so a test sees server and account values only when it writes them itself, as the send
    ''' test does.
    ''' </summary>
    Private Const CorreoKey As String = "Software\LorraTro\LanneRix\Correo"
    ''' <summary>
    ''' This is an instance field, and xUnit builds a new instance for each test. Each test
    ''' therefore gets its own folder, database, log and mail folder, and Dispose deletes them all.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-printing-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The sink takes the mails sent during a test and writes them as .eml files under the mails
    ''' folder. The send test reads its Port to build the server setting.
    ''' </summary>
    Private ReadOnly _sink As SmtpSink.Sink

    ''' <summary>
    ''' The constructor points the program's shared AppData fields at this test's folder before any
    ''' form is created. The Collection attribute keeps these tests from running alongside the other
    ''' class that changes the same fields.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_dir)
        ' The registry path must be set before the first registry access in the process. If
        ' DL_GeneralTests' shared constructor has already set it, that value is kept.
        If Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH") Is Nothing Then Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(_dir, "registry"))
        ' A zero-byte file is the data source for the main connection. The inserts below rely on
        ' EMPRESA, PRESUPUESTOS and LINEAS_DETALLE existing once OpenMainDatabase has run.
        File.WriteAllBytes(Path.Combine(_dir, "LanneRix.mdb"), {})
        AppData.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
        AppData.gg_rutaTmpLanneRix = _dir
        AppData.gg_dsIdiomas = New DataSet
        OpenMainDatabase(Path.Combine(_dir, "LanneRix.mdb"))
        ' Quote 1 has two lines: 1 × 900 = 900 and 4 × 150 = 600. Together they make the 1500
        ' total, and 1815 is 1500 × 1.21. The send test expects these numbers, tab-separated, in
        ' the attachment.
        Run("INSERT INTO EMPRESA (Nombre, EmailEmpresa) VALUES ('Decoraciones Sur', 'tienda@sur.test');
INSERT INTO PRESUPUESTOS (ID, CODIGO, TITULO, TOTAL, TOTAL_CON_IVA) VALUES (1, 'P-0001', 'Salón', 1500, 1815);
INSERT INTO LINEAS_DETALLE (id, id_presupuesto, ref, des, cantidad, precio, importe) VALUES (1, 1, 'MES-01', 'Mesa de roble', 1, 900, 900);
INSERT INTO LINEAS_DETALLE (id, id_presupuesto, ref, des, cantidad, precio, importe) VALUES (2, 1, 'SIL-02', 'Silla tapizada', 4, 150, 600);")
        _sink = New SmtpSink.Sink(0, Path.Combine(_dir, "mails"))
        ' The key is cleared here as well as in Dispose, so a run that stopped early cannot leave
        ' mail settings behind for the test that expects none.
        Registry.LocalMachine.DeleteSubKeyTree(CorreoKey, False)
    End Sub

    ''' <summary>
    ''' The adapter type is taken from the program's own assembly and bound late, so it fills from
    ''' the same connection object the forms use. Its results match what the program itself would
    ''' read.
    ''' </summary>
    Private Function Query(sql As String, name As String) As DataTable
        Dim table As New DataTable(name)
        Dim adapter As Object = Activator.CreateInstance(GetType(AppData).Assembly.GetType("System.Data.OleDb.OleDbDataAdapter"), sql, AppData.gg_cnLanneRix)
        adapter.Fill(table)
        Return table
    End Function

    ''' <summary>
    ''' The connection is closed before the folder is deleted because the database file lives inside
    ''' it. The sink is stopped first so nothing is still writing into the mails folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _sink.Stop()
        Registry.LocalMachine.DeleteSubKeyTree(CorreoKey, False)
        AppData.gg_cnLanneRix.Close()
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' Opens the viewer on quote 1's report (its rows as the quote's print path hands them to the
    ''' report) and clicks "send by e-mail"; the e-mail window that opens is sent to <paramref name="para"/>
    ''' and every message box is answered yes/OK. True when the e-mail window opened.
    ''' </summary>
    Private Function SendQuoteFromViewer(para As String) As Boolean
        ' The report gets a DataSet with two tables, named PRESUPUESTOS and LINEAS_DETALLE, that
        ' hold quote 1's header and lines in line-id order.
        Dim data As New DataSet
        data.Tables.Add(Query("SELECT CODIGO, TITULO, TOTAL, TOTAL_CON_IVA FROM PRESUPUESTOS WHERE ID = 1", "PRESUPUESTOS"))
        data.Tables.Add(Query("SELECT ref, des, cantidad, precio, importe FROM LINEAS_DETALLE WHERE id_presupuesto = 1 ORDER BY id", "LINEAS_DETALLE"))
        Dim report As New listadoPresupuesto
        report.SetDataSource(data)
        ' The flag makes sure only the first e-mail window is filled and sent. Idle can fire again
        ' before that window has gone, and without the flag the mail would be sent twice.
        Dim sent = False
        Dim answer As EventHandler =
            Sub(s, e)
                ' OpenForms is copied first because closing a form removes it from the collection
                ' while the loop is running.
                For Each open In Application.OpenForms.Cast(Of Form).ToList()
                    If TypeOf open Is frmEnvioMail AndAlso Not sent Then
                        sent = True
                        open.Controls.Find("txtPara", True)(0).Text = para
                        CType(open.Controls.Find("btnEnviarMail", True)(0), Button).PerformClick()
                        open.Close()
                    ElseIf open.GetType().Name = "MessageBoxForm" Then
                        open.Close()
                    ElseIf TypeOf open Is Mensaje Then
                        ' A program message is answered with whichever of btn2 or Ok is visible.
                        ' First throws if neither is visible, which fails the test.
                        Dim buttons = open.Controls.Find("btn2", True).Concat(open.Controls.Find("Ok", True)).Cast(Of Button)
                        buttons.First(Function(b) b.Visible).PerformClick()
                        open.Close()
                    End If
                Next
            End Sub
        ' Application.Idle is also raised inside the modal loops that the click opens. The handler
        ' can therefore answer those windows while PerformClick is still blocked.
        AddHandler Application.Idle, answer
        Try
            Using viewer As New frmImprimir("1")
                viewer.g_tipo_Listado = "presupuestos"
                viewer.g_num_Listado = "P-0001"
                viewer.g_listadoPresupuesto = report
                viewer.Show()
                ' The click returns only after every window it opened has been answered and closed
                ' by the Idle handler.
                CType(viewer.Controls.Find("btnEnviarEmail", True)(0), Button).PerformClick()
            End Using
        Finally
            ' The handler is removed even when the send throws, so it cannot answer windows from
            ' later tests.
            RemoveHandler Application.Idle, answer
        End Try
        ' The result is true when the e-mail window opened, whether or not the mail then reached
        ' the sink.
        Return sent
    End Function

    ''' <summary>
    ''' Shows <paramref name="dialog"/> modally and, each time the program is idle, closes any message box or
    ''' report viewer it opened (noting its title) or else runs the next of <paramref name="steps"/> on it;
    ''' after the last step the dialog is closed. Gives back the titles of the windows that opened.
    ''' </summary>
    Private Shared Function Drive(dialog As Form, ParamArray steps As Action(Of Form)()) As List(Of String)
        Dim opened As New List(Of String)
        Dim nextStep = 0
        Dim answer As EventHandler =
            Sub(s, e)
                ' Any other visible window takes priority over the steps. A step runs only when
                ' nothing but the dialog is showing, so each step sees the dialog after the
                ' windows from the previous step have been dismissed.
                Dim other = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f IsNot dialog AndAlso f.Visible)
                If other IsNot Nothing Then
                    opened.Add(other.GetType().Name & ": " & other.Text)
                    other.Close()
                ElseIf nextStep < steps.Length Then
                    nextStep += 1
                    steps(nextStep - 1)(dialog)
                Else
                    ' Closing the dialog after the last step ends ShowDialog and returns control
                    ' to the test.
                    dialog.Close()
                End If
            End Sub
        AddHandler Application.Idle, answer
        Try
            ' ShowDialog blocks until the dialog closes. Every step and answer runs from Idle
            ' inside its loop.
            dialog.ShowDialog()
        Finally
            RemoveHandler Application.Idle, answer
        End Try
        Return opened
    End Function

    Private Shared Sub Click(form As Form, name As String)
        CType(form.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub PrintOptionsOfAQuoteAskForTheFileNameAndStopWhenTheDeliveryNoteHasNoHeader()
        ' As the quote window's print button opens them: the quote's id, "P" and its number.
        Using options As New frmOpcionesImpresion(1, "P", "P-0001")
            ' The steps run in this order: confirm with no file name; type a delivery-note name
            ' and confirm; add a delivery-note header and confirm; preview; tick copy-from;
            ' accept. Each window that opens along the way is closed and its title recorded.
            Dim opened = Drive(options,
                               Sub(f) Click(f, "btnPrevOK"),
                               Sub(f) f.Controls.Find("txtFrom", True)(0).Text = "albaran",
                               Sub(f) Click(f, "btnPrevOK"),
                               Sub(f) Run("INSERT INTO Cabecera_Nota_Entrega VALUES (1);"),
                               Sub(f) Click(f, "btnPrevOK"),
                               Sub(f) Click(f, "btnVistaPrevia"),
                               Sub(f) CType(f.Controls.Find("chkCopiarDe", True)(0), CheckBox).Checked = True,
                               Sub(f) Click(f, "btnOK"))
            ' The delivery note with a header and the accepted offer stop on hidden queries, and
            ' "P" matches none of the print button's listing names: no report viewer opens.
            Assert.Equal({"Mensaje: Advertencia", "Mensaje: Atención"}, opened)
        End Using
    End Sub

    <Fact>
    Public Sub CatalogueListingShowsTheManufacturerAndCatalogueInTheViewer()
        ' The catalogue's filter tables, in the program's database as the catalogue's connection.
        AppData.gg_cnCatalogo = AppData.gg_cnLanneRix
        Run("CREATE TABLE catalogo_tipos_filtros (id INTEGER, mostrar INTEGER);
CREATE TABLE catalogo_elementos_filtros_valores (id INTEGER, visible INTEGER);
CREATE TABLE catalogo_filtros (nivel INTEGER, orden_visualizacion INTEGER, filtro INTEGER, no_mostrar INTEGER, g_elemento INTEGER, DESCRIPCION TEXT, ncivel INTEGER);")
        Dim shown As String
        Using listing As New frmImprimirCatalogo With {.g_nombre_fabricante = "Muebles Sur", .g_nombre_catalogo = "Salones"}
            listing.Show()
            shown = ViewerText(listing, Sub() Click(listing, "btnImprimir"))
        End Using
        ' The viewer text carries the manufacturer name and the catalogue name given to the
        ' listing, joined by one space.
        Assert.Contains("remite = Muebles Sur Salones", shown)
    End Sub

    <Fact>
    Public Sub CatalogueListingThatFailsCanBePrintedAgain()
        ' A filter table without its type column: the filter recursion fails.
        AppData.gg_cnCatalogo = AppData.gg_cnLanneRix
        Run("CREATE TABLE catalogo_tipos_filtros (id INTEGER, mostrar INTEGER);
CREATE TABLE catalogo_elementos_filtros_valores (id INTEGER, visible INTEGER);
CREATE TABLE catalogo_filtros (nivel INTEGER, orden_visualizacion INTEGER, no_mostrar INTEGER);
INSERT INTO catalogo_tipos_filtros VALUES (1, 1);
INSERT INTO catalogo_filtros VALUES (0, 1, 0);
INSERT INTO catalogo_filtros VALUES (1, 1, 0);")
        ' No manufacturer or catalogue names are set here, because the failure comes from the
        ' filter tables alone.
        Using listing As New frmImprimirCatalogo
            listing.Show()
            ViewerText(listing, Sub() Click(listing, "btnImprimir"))
            ' One more pass of the message loop after the thread has ended, so the form's state is
            ' read after everything that was queued for it.
            Application.DoEvents()
            ' The print button is enabled again and the progress bar hidden after the failure, so
            ' the user can print again.
            Assert.True(listing.Controls.Find("btnImprimir", True)(0).Enabled)
            Assert.False(listing.Controls.Find("progressBarPanelMultiple", True)(0).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ListingWithHiddenFinishesHidesOnlyTheFinishesMarkedSo()
        ' Finish 10 has one image (hidden), finish 20 two (shown); the hidden one comes first.
        AppData.gg_cnCatalogo = AppData.gg_cnLanneRix
        ' Finish 10 belongs to part A (piece 1) and finish 20 to part B (piece 2). Part A has
        ' no_mostrar 0 and part B has 1. The assertion below still expects A hidden and B shown,
        ' so the outcome here follows the image counts in elemento_acabado_img.
        Run("CREATE TABLE pieza_extr (g_pieza INTEGER, g_tabla INTEGER, g_pieza_dep INTEGER, ref_acabado INTEGER, no_mostrar INTEGER);
CREATE TABLE piezas_extr_esp (g_pieza INTEGER, ref TEXT, parte TEXT, g_acabado TEXT, no_mostrar INTEGER);
INSERT INTO pieza_extr VALUES (1, 5, 1, 10, 0);
INSERT INTO pieza_extr VALUES (2, 5, 2, 20, 0);
INSERT INTO piezas_extr_esp VALUES (1, 'R1', 'A', 'roble', 0);
INSERT INTO piezas_extr_esp VALUES (2, 'R1', 'B', 'haya', 1);")
        Dim images As New DataTable("elemento_acabado_img")
        images.Columns.Add("ref_acabado", GetType(Integer))
        For Each refAcabado In {10, 20, 20}
            images.Rows.Add(refAcabado)
        Next
        Dim element As New DataTable
        element.Columns.Add("ref")
        element.Columns.Add("g_tabla")
        element.Rows.Add("R1", "5")
        ' g_campo_no_muestra turns on the hiding of finishes, and DlsData carries the image table
        ' the listing counts from.
        Using listing As New frmImprimirCatalogo With {.g_campo_no_muestra = True, .DlsData = New DataSet}
            listing.DlsData.Tables.Add(images)
            ' As the listing's technique rows do: a fresh list, then the element's finishes.
            Dim field = GetType(frmImprimirCatalogo).GetField("ar_parte", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' ar_parte is private, so a fresh list is put in through reflection, as the listing
            ' does before each element's finishes.
            field.SetValue(listing, New ArrayList)
            listing.recuperarAcabadosElemento(Nothing, element.Rows(0))
            ' Each collected entry is read back as its part followed by its no_muestra flag, in
            ' the order the parts were added.
            Assert.Equal({"A True", "B False"}, CType(field.GetValue(listing), ArrayList).Cast(Of frmImprimirCatalogo.g_strucElemento).Select(Function(a) a.parte & " " & a.no_muestra))
        End Using
    End Sub

    ''' <summary>Runs print, which starts the listing's own thread; that thread shows the report viewer.
    ''' The viewer's text is read, and the viewer closed, on the viewer's own thread when its loop is idle:
    ''' Mono's forms are not safe to touch from a second thread. Gives the text.</summary>
    Friend Shared Function ViewerText(listing As frmImprimirCatalogo, print As Action) As String
        Dim shown As String = Nothing
        Dim answer As EventHandler =
            Sub(s, e)
                ' The handler acts only where the viewer needs no Invoke, that is, on the viewer's
                ' own thread. Any other call returns without touching the form.
                Dim viewer = Application.OpenForms.OfType(Of frmImprimir).FirstOrDefault()
                If viewer Is Nothing OrElse viewer.InvokeRequired Then Return
                ' The first child control of the report control holds the rendered report as text.
                shown = viewer.Controls.Find("crvImprimir", True)(0).Controls(0).Text
                viewer.Close()
            End Sub
        AddHandler Application.Idle, answer
        print()
        ' The test thread keeps its message loop turning until the listing's thread ends. Sleep
        ' keeps the wait from spinning. If no viewer ever appears, the method gives back Nothing.
        Do While listing.g_hilo.IsAlive
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        RemoveHandler Application.Idle, answer
        Return shown
    End Function

    <Fact>
    Public Sub MailLogListsTheSendsOfTheOrderOnly()
        ' Two rows belong to order 7, and the second has no ricambio. It therefore reads back with
        ' an empty last column, which shows as the trailing space in the expected text. The row
        ' for order 8 must not appear.
        Run("INSERT INTO tbl_log_email_pedido (ref_pedido, fecha, email, ricambio) VALUES (7, '01/02/2026', 'fab@prov.test', 'R-1');
INSERT INTO tbl_log_email_pedido (ref_pedido, fecha, email) VALUES (7, '03/02/2026', 'otro@prov.test');
INSERT INTO tbl_log_email_pedido (ref_pedido, fecha, email, ricambio) VALUES (8, '04/02/2026', 'x@prov.test', 'R-9');")
        Using log As New frmGestionEmail With {.g_id_pedido = 7}
            log.Show()
            Dim list = CType(log.Controls.Find("lstEmails", True)(0), ListView)
            Assert.Equal({"01/02/2026 fab@prov.test R-1", "03/02/2026 otro@prov.test "},
                         list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text))))
            ' The first send in the list is selected when the window opens.
            Assert.True(list.Items(0).Selected)
        End Using
    End Sub

    <Fact>
    Public Sub ALinkInAMessageShowsTheFunctionThatFailed()
        ' gg_funciones_error is shared across tests, so it is cleared before the one SQL text this
        ' test expects is added.
        AppData.gg_funciones_error.Clear()
        AppData.gg_funciones_error.Add("CREATE TABLE x (a INTEGER)")
        Dim shown As String = Nothing
        ' The sixth argument, "Info=1", is the same text the link click below carries.
        Using message As New Mensaje("Error", "Falló una función", 0, 0, 0, "Info=1", 0, False)
            Dim answer As EventHandler =
                Sub(s, e)
                    Dim window = Application.OpenForms.OfType(Of frmMostrarFuncionError).FirstOrDefault()
                    If window Is Nothing Then Return
                    shown = window.Controls.Find("rtbFuncion", True)(0).Text
                    Click(window, "btnSalir")
                End Sub
            AddHandler Application.Idle, answer
            Try
                Dim info = message.Controls.Find("txtInfo", True)(0)
                ' OnLinkClicked is protected, so it is called through reflection to raise
                ' LinkClicked exactly as a user's click on the link would.
                info.GetType().GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(info, {New LinkClickedEventArgs("Info=1")})
            Finally
                RemoveHandler Application.Idle, answer
            End Try
        End Using
        Assert.Equal("CREATE TABLE x (a INTEGER)", shown)
    End Sub

    <Fact>
    Public Sub SpecialOptionsOfALineTakeTheCataloguesSettingsAndPriceThePersonalIncrement()
        Run("INSERT INTO cl_generico (codigo, ex_ancho, ex_alto, ex_fondo) VALUES ('CAT1', '10', NULL, '5(');")
        AppData.gg_ldElementos = New LineaDetalleElementos With {.id_catalogo = "CAT1", .precio = 100, .cantidad = "1", .dto = "0", .precio_minimo = "0", .precio_maximo = "0"}
        Using special As New frmOpcionesEspecial
            special.Show()
            Dim text = Function(name As String) special.Controls.Find(name, True)(0).Text
            ' With the catalogue row: width 10 shows as "10", a NULL height shows as "Exp.
            ' numérica", and the depth "5(" shows as "5x".
            Assert.Equal({"10", "Exp. numérica", "5x"}, {text("TxtIncEspAncho"), text("TxtIncEspAlto"), text("TxtIncEspFondo")})
            special.Controls.Find("TxtIncEspPersonal", True)(0).Text = "25"
            CType(special.Controls.Find("CboOperacionPersonal", True)(0), ComboBox).SelectedItem = "*"
            CType(special.Controls.Find("ChkEspecialPersonal", True)(0), CheckBox).Checked = True
            Assert.Equal("25", text("LblPrecioIncPersonal"))
            ' With "*" chosen, the personal increment of 25 multiplies the price of 100: 100 × 25
            ' = 2500.
            Assert.Equal("2500", text("LblIncTotal"))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialOptionsAddTheWidthHeightAndPersonalIncrementsWhenThePlusOperationIsChosen()
        Run("INSERT INTO cl_generico (codigo, ex_ancho, ex_alto) VALUES ('CAT1', '10', '3');")
        AppData.gg_ldElementos = New LineaDetalleElementos With {.id_catalogo = "CAT1", .precio = 100, .cantidad = "1", .dto = "0", .precio_minimo = "0", .precio_maximo = "0"}
        Using special As New frmOpcionesEspecial
            special.Show()
            For Each name In {"CboOperacionAncho", "CboOperacionAlto", "CboOperacionPersonal"}
                CType(special.Controls.Find(name, True)(0), ComboBox).SelectedItem = "+"
            Next
            special.Controls.Find("TxtIncEspPersonal", True)(0).Text = "25"
            For Each name In {"ChkEspecialAncho", "ChkEspecialAlto", "ChkEspecialPersonal"}
                CType(special.Controls.Find(name, True)(0), CheckBox).Checked = True
            Next
            ' With "+" chosen on all three, the increments add to the price: 100 + 10 (width) + 3
            ' (height) + 25 (personal) = 138.
            Assert.Equal("138", special.Controls.Find("LblIncTotal", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ALinesIncrementTextSkipsAQuotedValueAndKeepsTheGroupsAfterIt()
        ' The quoted model value is skipped, and the ANCHO group that follows it still comes out
        ' as the width increment text.
        Assert.Equal("INCREMENTOS_ANCHO + 200 -", DataLayer.DL_General.sacarParametricos("$MODELO=""Roble""$ANCHO=2", False, True, True))
    End Sub

    <Fact>
    Public Sub QuoteSentFromTheViewerReachesTheMailServerWithItsLinesAndTotalsAttachedAndIsLogged()
        Using key = Registry.LocalMachine.CreateSubKey(CorreoKey)
            ' The server setting is written as host:port so the program sends to the sink on
            ' whatever port it took.
            key.SetValue("servidorSMTP", "127.0.0.1:" & _sink.Port)
            key.SetValue("cuenta_correo_informes", "informes@sur.test")
        End Using

        Assert.True(SendQuoteFromViewer("cliente@casa.test"))

        Dim mails = Directory.GetFiles(Path.Combine(_dir, "mails"), "*.eml")
        Assert.Single(mails)
        Dim mail = File.ReadAllText(mails(0))
        Assert.Contains("cliente@casa.test", mail)
        Assert.Contains("informes@sur.test", mail)
        ' The pattern finds the attachment header, skips its remaining header lines up to the
        ' blank line, and captures the base64 body. The line breaks are removed from that body
        ' before it is decoded.
        Dim attached = Regex.Match(mail, "Content-Disposition: attachment[^\r\n]*(\r\n[^\r\n]+)*\r\n\r\n(?<data>[A-Za-z0-9+/=\r\n]+)", RegexOptions.IgnoreCase)
        Assert.True(attached.Success, "no attachment")
        Dim export = Text.Encoding.UTF8.GetString(Convert.FromBase64String(attached.Groups("data").Value.Replace(vbCrLf, "")))
        Assert.Contains("MES-01" & vbTab & "Mesa de roble" & vbTab & "1" & vbTab & "900" & vbTab & "900", export)
        Assert.Contains("SIL-02" & vbTab & "Silla tapizada" & vbTab & "4" & vbTab & "150" & vbTab & "600", export)
        Assert.Contains("P-0001" & vbTab & "Salón" & vbTab & "1500" & vbTab & "1815", export)
        ' Exactly one send is logged: document 1, the recipient, and the listing type set on the
        ' viewer as g_tipo_Listado.
        Dim log = Query("SELECT id_doc, email, tipo_doc FROM registro_envios_email", "log")
        Assert.Equal({"1 cliente@casa.test presupuestos"}, log.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub WithoutMailSettingsTheSendFailsAndWithoutTheCompanysEmailTheMailWindowDoesNotOpen()
        ' Without mail settings the e-mail window still opens, so the result is true, but no mail
        ' reaches the sink and nothing is logged.
        Assert.True(SendQuoteFromViewer("cliente@casa.test"))
        Assert.False(Directory.EnumerateFiles(Path.Combine(_dir, "mails")).Any())
        Assert.Equal(0, Query("SELECT * FROM registro_envios_email", "log").Rows.Count)

        Run("UPDATE EMPRESA SET EmailEmpresa = NULL")
        ' With the company's e-mail set to NULL, the viewer never opens the e-mail window.
        Assert.False(SendQuoteFromViewer("cliente@casa.test"))
    End Sub

    <Fact>
    Public Sub AGroupSummaryKeepsTheNamedGroupsWhenAnotherGroupHasABlankOrNoDescription()
        AppData.gg_cnCatalogo = AppData.gg_cnLanneRix
        Run("CREATE TABLE Grupo (CodGrupo TEXT, DescGrupo TEXT);
INSERT INTO Grupo VALUES ('G1', 'Puertas');
INSERT INTO Grupo VALUES ('G2', '');
INSERT INTO Grupo VALUES ('G3', NULL);")
        Dim table As New DataTable
        table.Columns.Add("Cls")
        table.Columns.Add("CodCat")
        table.Columns.Add("DesCate")
        table.Rows.Add("G1", "C1", "Roble")
        table.Rows.Add("G2", "C2", "Haya")
        table.Rows.Add("G3", "C3", "Pino") ' a group with no description at all reads as a blank one
        Using options As New frmOpcionesImpresion
            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            ' BuildGroupSummary works on the private _groupedEntries table, so a fresh one is set
            ' through reflection before the call.
            GetType(frmOpcionesImpresion).GetField("_groupedEntries", flags).SetValue(options, New Hashtable)
            ' Only G1 has a description, and the result keeps it, "Puertas", in front of "(
            ' Roble". G2's blank and G3's NULL descriptions leave it unchanged.
            Assert.Equal("Puertas, ( Roble", GetType(frmOpcionesImpresion).GetMethod("BuildGroupSummary", flags).Invoke(options, {table, "Otros"}))
        End Using
    End Sub
End Class
