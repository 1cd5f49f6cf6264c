Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms
Imports nspaceLannerix
Imports AppGlobals

''' <summary>
''' The catalogue screens' jobs through the screens' own code, on the main database and
''' a test catalogue made from 002_nspaceLannerix/db (catalogo.sql) as start.sh makes them.
''' </summary>
<Collection("AppData")>
Public Class CatalogTests
    ''' <summary>
    ''' Each instance gets its own folder under the temp path. The folder is named by a GUID in "N"
    ''' format (32 hex digits, no hyphens) and ends in "/", so file names join it by plain
    ''' concatenation, as in _dir &amp; "LanneRix.mdb".
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-catalog-" & Guid.NewGuid().ToString("N")) & "/"

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one and points the
    ''' shared AppData globals at that test's own folder. The "AppData" collection keeps the tests
    ''' in it from running in parallel while they share those globals.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_dir)
        AppData.gg_ficheroLog = _dir & "LanneRix.log"
        AppData.gg_dsIdiomas = New DataSet ' as the start leaves it with no translations
        AppData.gg_rutaLannerix = _dir ' the install folder, which the connection strings name first
    End Sub

    ''' <summary>The main database, made from the shipped schema through the Jet stand-in.</summary>
    Private Sub OpenMainDatabase()
        AppData.gg_rutaDatosLannerix = _dir & "LanneRix.mdb" ' where a screen's conexionLanneRix() finds it
        ' The file name is the same one stored in gg_rutaDatosLannerix just above. The connection
        ' the test opens and the one a screen builds from that global therefore name one file.
        TestDatabase.OpenMainDatabase(_dir & "LanneRix.mdb")
    End Sub

    ''' <summary>A 1x1 PNG.</summary>
    Private ReadOnly png As Byte() = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg==")

    ''' <summary>Stores plano.png ("Plano", to print) as quote 5's image in the given column, and makes quote 5 the one a screen shows.</summary>
    Private Sub StoreQuoteImage(column As String, value As Byte())
        ' Needs gg_cnLanneRix open, so each caller runs OpenMainDatabase first. The column name is
        ' joined into the SQL text while the bytes go in as a parameter, so one helper fills
        ' either IMAGEN (raw bytes) or FICHERO (compressed bytes).
        Dim command = AppData.gg_cnLanneRix.CreateCommand()
        command.CommandText = "INSERT INTO T_FICHEROS (ID, PRESUPUESTO, NOMBRE, LISTADO, IMPRIMIR, " & column & ") VALUES (1, 5, 'plano.png', 'Plano', 1, @valor)"
        command.Parameters.AddWithValue("@valor", value)
        command.ExecuteNonQuery()
        nspaceLannerix.Lannerix.Lannerix.g_id_presupuesto = 5
    End Sub

    ''' <summary>The test catalogue (db/catalogo.sql) made with sqlite3 in the catalogue folder under that name.</summary>
    Private Sub MakeCatalogue(name As String)
        ' CreateDirectory leaves an existing folder as it is. A second call in one test, as in the
        ' element test, reuses the folder and both catalogues sit side by side. FullName gives the
        ' absolute path, and the "/" lets a file name be appended.
        AppData.gg_rutaCatalogosLanneRix = Directory.CreateDirectory(_dir & "catalogos").FullName & "/"
        ' The database path goes quoted as sqlite3's only argument, and the SQL script is written
        ' to its standard input. Redirecting input requires UseShellExecute to be False.
        Dim p = Process.Start(New ProcessStartInfo("sqlite3", """" & AppData.gg_rutaCatalogosLanneRix & name & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.Write(File.ReadAllText(Path.Combine(DbFolder(), "catalogo.sql")))
        ' Closing standard input ends the script; without it sqlite3 would keep waiting and
        ' WaitForExit would not return.
        p.StandardInput.Close()
        p.WaitForExit()
        ' A script that sqlite3 rejects fails the test here, rather than later as a catalogue a
        ' screen cannot read.
        Assert.Equal(0, p.ExitCode)
    End Sub

    ''' <summary>Runs the action while a timer closes every message box (Mensaje) it opens; gives their count.</summary>
    Private Shared Function ClosingMessages(action As Action) As Integer
        Dim seen = 0
        ' The Windows Forms timer ticks on this thread only while a message loop runs, and a modal
        ' Mensaje provides one during action. Once action returns and the timer is disposed, boxes
        ' opened later are neither closed nor counted.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   ' The open forms are copied to a list first because closing one
                                   ' changes Application.OpenForms during the loop. Each box is
                                   ' closed on the tick that finds it, so it is counted once.
                                   For Each m In Application.OpenForms.OfType(Of Mensaje)().ToList()
                                       seen += 1
                                       m.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>A control a form holds under its field name (Friend WithEvents).</summary>
    Private Shared Function Member(Of T)(owner As Object, name As String) As T
        ' Friend WithEvents members are reached through a property of that name, hence GetProperty
        ' with NonPublic. A wrong name gives Nothing, and the GetValue call then throws a
        ' NullReferenceException.
        Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner), T)
    End Function

    Private Shared Sub Raise(target As Control, method As String, args As EventArgs)
        ' Calls the control's protected On<Event> method, such as OnDoubleClick, so the handlers
        ' the screen attached run as if the user had acted, without any real mouse input.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    Private Shared Function Screen(name As String, ParamArray args() As Object) As Form
        ' The type is looked up by full name in the assembly that holds AppData, and True makes a
        ' wrong name throw. Activator picks the constructor that fits args, so
        ' Screen("frmDatosFabricantes", True) uses the one taking a Boolean.
        Return CType(Activator.CreateInstance(GetType(AppData).Assembly.GetType("nspaceLannerix." & name, True), args), Form)
    End Function

    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        ' Controls.Find with True also searches nested containers. The first match is taken, and a
        ' name with no match throws an IndexOutOfRangeException on (0).
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub ElementWindowOpensItsOwnCatalogueBesideOneWhoseCodeStartsTheSame()
        OpenMainDatabase()
        MakeCatalogue("PRUEBA_X_01.mdb")
        MakeCatalogue("PRUEBA_X2_01.mdb") ' catalogue code "X2" also starts with "X"
        ' Id "7" ties the element to the lines row added below, whose ide_elemento_grupo is 7.
        ' Manufacturer PRUEBA with catalogue X must lead to PRUEBA_X_01.mdb, not PRUEBA_X2_01.mdb.
        AppData.gg_ldElementos = New LineaDetalleElementos With {.id = "7", .codigo_fabricante = "PRUEBA", .codigo_catalogo = "X", .ref = "M001", .res = "Mesa"}
        AppData.gg_dsLineasDetalle = New DataSet
        ' The lines table holds only ide_elemento_grupo as Integer and two Byte() image columns.
        ' The row added below sets only the first column, so both images are DBNull.
        AppData.gg_dsLineasDetalle.Tables.Add("lineas_detalle").Columns.AddRange({New DataColumn("ide_elemento_grupo", GetType(Integer)), New DataColumn("imagen", GetType(Byte())), New DataColumn("imagen_comp", GetType(Byte()))})
        AppData.gg_dsLineasDetalle.Tables(0).Rows.Add(7)
        Using f As New frmElementoGrupoCatalogo With {.g_codigo_fabricante = "PRUEBA", .g_codigo_catalogo = "X", .g_ref = "M001", .g_tipo = "2"}
            f.Show()
            Assert.Single(Member(Of FlowLayoutPanel)(f, "FlowLayoutPanel1").Controls.OfType(Of ucPanelInfoElemento))
            ' One element panel and the "_X_" file show the catalogue was matched on the whole
            ' code "X", since matching on the prefix "X" would also reach "PRUEBA_X2_01.mdb".
            Assert.Equal("PRUEBA_X_01.mdb", f.g_catalogoDLS)
        End Using
    End Sub

    <Fact>
    Public Sub ManufacturerDataShowsTheProvinceTownAndPostcodeOfTheManufacturer()
        OpenMainDatabase()
        ' Province 1 and town 7 (in province 1) are made, and manufacturer 1 points at them by
        ' number. The screen must turn the stored ids 1 and 7 back into "Madrid" and "Getafe".
        Run("INSERT INTO PROVINCIAS (id, res) VALUES (1, 'Madrid');" & vbLf &
            "INSERT INTO LOCALIDADES (id, res, id_provincia) VALUES (7, 'Getafe', 1);" & vbLf &
            "UPDATE FABRICANTES SET Provincia = 1, Localidad = 7, CP = '28901' WHERE id_fabricante = 1;")
        Using f = Screen("frmDatosFabricantes")
            f.Show()
            Assert.Equal("Madrid", Find(Of ComboBox)(f, "cmbPro").Text)
            Assert.Equal("Getafe", Find(Of ComboBox)(f, "cmbLoc").Text)
            Assert.Equal("28901", Find(Of TextBox)(f, "txtCP").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingAReadOnlyManufacturerDataWindowKeepsAnotherUsersChange()
        OpenMainDatabase()
        Run("INSERT INTO PROVINCIAS (id, res) VALUES (1, 'Madrid');" & vbLf &
            "INSERT INTO LOCALIDADES (id, res, id_provincia) VALUES (7, 'Getafe', 1);" & vbLf &
            "UPDATE FABRICANTES SET Provincia = 1, Localidad = 7 WHERE id_fabricante = 1;")
        Using f = Screen("frmDatosFabricantes", True) ' read-only, as for a record another user holds
            f.Show()
            ' The change goes straight to the database after the window has loaded the row. If
            ' closing the read-only window wrote its copy back, the name would revert and the
            ' assertion below would fail.
            Run("UPDATE FABRICANTES SET Nombre = 'Otro usuario' WHERE id_fabricante = 1;")
            f.Close()
        End Using
        Assert.Equal("Otro usuario", Scalar("SELECT Nombre FROM FABRICANTES WHERE id_fabricante = 1"))
    End Sub

    <Fact>
    Public Sub ClosingCatalogueManagementAfterAnotherTariffIsChosenLetsAnotherUserIn()
        OpenMainDatabase()
        ' The window is opened as user "ana" and checked afterwards as "luis", so a lock left
        ' behind by ana would show in registroBloqueado.
        AppData.gg_usuario_lannerix = "ana"
        Using f As New nspaceLannerix.nspaceGestionCatalogos.frmGestionCatalogos
            ClosingMessages(Sub() f.Show())
            ' The tariff always changes: 2 becomes 3, and any other value, such as 3 or 0, becomes
            ' 2.
            AppData.gg_tarifa = If(AppData.gg_tarifa = 2, 3, 2) ' as choosing another tariff in the window sets it
            f.Close()
        End Using
        AppData.gg_usuario_lannerix = "luis"
        ' With luis as the current user, registroBloqueado must give an empty string for record 1
        ' of GESTION_CATALOGOS once ana's window is closed.
        Assert.Equal("", DataLayer.DL_General.registroBloqueado(1, "GESTION_CATALOGOS"))
    End Sub

    <Fact>
    Public Sub DoubleClickingAManufacturerClosesEveryOpenQuoteListAndOpensItsOwn()
        OpenMainDatabase()
        ' A function rather than a list, so each call counts the quote lists open at that moment.
        Dim lists = Function() Application.OpenForms.OfType(Of frmListadoPresupuestos)().ToList()
        Using f As New frmListadoFabricantes
            ClosingMessages(Sub()
                                f.Show()
                                Call New frmListadoPresupuestos().Show()
                                Call New frmListadoPresupuestos().Show()
                                ' The two quote lists opened just before must be closed by the
                                ' double click and one new list opened, which Assert.Single checks
                                ' below. ClosingMessages closes any message box shown on the way.
                                Raise(Member(Of ListView)(f, "ManufacturerList"), "OnDoubleClick", EventArgs.Empty)
                            End Sub)
            Assert.Single(lists())
            ' Using disposes only the manufacturer list. The one quote list left open is closed
            ' here so it does not stay in Application.OpenForms for later tests.
            lists()(0).Close()
        End Using
    End Sub

    <Fact>
    Public Sub TariffKeyScreenKeepsAcceptOffForAWrongKey()
        Using f = Screen("frmClaveTarifasPrograma", "PRUEBA", "Deco-Act")
            f.Show()
            For Each box In {"txtCaja1", "txtCaja2", "txtCaja3", "txtCaja4"}
                Find(Of TextBox)(f, box).Text = "ABCDE" ' each change runs the screen's key check
            Next
            ' "ABCDE" in all four boxes is a wrong key, so after every change the accept button
            ' must still be off.
            Assert.False(Find(Of Button)(f, "btnAceptar").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CatalogueDownloadsFromTheFtpServerAndIsNotDecrypted()
        Dim server = _dir & "ftp/"
        Directory.CreateDirectory(server & "catalogos")
        ' New Byte(4999) {} holds 5000 zero bytes, since 4999 is the upper bound. That matches the
        ' 5000 passed to the progress window and the length checked after the download.
        File.WriteAllBytes(server & "catalogos/PRUEBA.zip", New Byte(4999) {})
        File.WriteAllText(server & "catalogos/PRUEBA.exe", "exe")
        ' The variable is set to this folder before ConectarFtp runs. The test then expects
        ' "/catalogos" on the server to yield the files written under its "catalogos" folder.
        Environment.SetEnvironmentVariable("LORROLIO_FTP_ROOT", server)
        Assert.True(AppData.ConectarFtp("servidor", "usuario", "clave", False, 0, 0, 0, 0))
        ' Reset first so only a finished download can turn it True.
        AppData.gg_fichero_descargado = False
        Using f As New frmProgresoDescarga(0, 5000, "/catalogos", _dir, "PRUEBA.zip", "PRUEBA.exe")
            f.ShowDialog()
        End Using
        Assert.True(AppData.gg_fichero_descargado)
        Assert.Equal(5000L, New FileInfo(_dir & "PRUEBA.zip").Length)
        ' The decryption stand-in refuses as a wrong key would: nothing is written.
        Assert.False(AppData.DesencriptaFichero("clave", _dir & "PRUEBA.zip", _dir & "PRUEBA.mdb"))
        Assert.False(File.Exists(_dir & "PRUEBA.mdb"))
    End Sub

    <Fact>
    Public Sub DownloadFailsWhenTheCatalogueIsNotOnTheServer()
        Directory.CreateDirectory(_dir & "ftp")
        Environment.SetEnvironmentVariable("LORROLIO_FTP_ROOT", _dir & "ftp")
        Assert.True(AppData.ConectarFtp("servidor", "usuario", "clave", False, 0, 0, 0, 0))
        ' Set True first so the assertion below proves the failed download turns it False.
        AppData.gg_fichero_descargado = True
        Using f As New frmProgresoDescarga(0, 5000, "/catalogos", _dir, "FALTA.zip", "FALTA.exe")
            f.ShowDialog()
        End Using
        Assert.False(AppData.gg_fichero_descargado)
        ' No partial FALTA.zip may be left in the target folder.
        Assert.False(File.Exists(_dir & "FALTA.zip"))
    End Sub

    <Fact>
    Public Sub ManufacturerDataShowsTheListedManufacturer()
        OpenMainDatabase()
        Using f = Screen("frmDatosFabricantes")
            f.Show()
            Dim list = Find(Of ListView)(f, "lstFabricantes")
            ' "PRUEBA" and "Muebles Prueba" come from the main database that OpenMainDatabase
            ' builds. The first item must be selected and its name shown without any click.
            Assert.Equal("PRUEBA", list.Items(0).Text)
            Assert.True(list.Items(0).Selected)
            Assert.Equal("Muebles Prueba", Find(Of TextBox)(f, "txtNombre").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ManufacturerListShowsTheMasterTableSortedWithTheFirstSelected()
        OpenMainDatabase()
        Dim command = AppData.gg_cnLanneRix.CreateCommand()
        ' ALFA is added after the database is made yet must come first, so the list is sorted by
        ' name rather than shown in table order.
        command.CommandText = "INSERT INTO [010_TABLA_MAESTRA_FABRICANTES] (id, Fabricante) VALUES (2, 'ALFA')"
        command.ExecuteNonQuery()
        Using f As New frmListadoFabricantes
            f.Show()
            Dim list = Member(Of ListView)(f, "ManufacturerList")
            Assert.Equal({"ALFA", "PRUEBA"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.True(list.Items(0).Selected)
        End Using
    End Sub

    <Fact>
    Public Sub OpeningACatalogueConnectsToItsFileAndReadsItsName()
        OpenMainDatabase()
        MakeCatalogue("PRUEBA_X_01.mdb")
        Using f As New frmCatalogos(1) ' as the quote window opens it
            f.Show()
            ' The manufacturer and catalogue are chosen as a user would, by selected items whose
            ' Tag holds the codes "PRUEBA" and "01". The double click then builds the file name
            ' from them and connects.
            Member(Of ListView)(f, "ItemList").Items.Add(New ListViewItem("PRUEBA") With {.Tag = "PRUEBA"}).Selected = True
            Dim catalogues = Member(Of ListView)(f, "DetailList")
            catalogues.Items.Add(New ListViewItem("CATALOGO 01") With {.Tag = "01"}).Selected = True
            Raise(catalogues, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("PRUEBA_X_01.mdb", f.g_catalogoDLS)
            ' The connection's DataSource must be the folder MakeCatalogue stored in
            ' gg_rutaCatalogosLanneRix plus the file name.
            Assert.Equal(AppData.gg_rutaCatalogosLanneRix & "PRUEBA_X_01.mdb", AppData.gg_cnCatalogo.DataSource)
            Assert.Equal("Catálogo de prueba", f.g_nombre_catalogo)
            ' The tree of groups and elements stops here: crearArbol's query is hidden text.
            Assert.Empty(Member(Of TreeView)(f, "CategoryTree").Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub AGroupingThatFailsHandsItsErrorToTheCaller()
        ' Each catalogue window's grouping stops at its first line here (its column names are hidden
        ' text); the caller, which saves its positions only after a good grouping, must see that.
        Dim lines As New DataTable("lineas_detalle")
        ' The table has only a REF column and one row, "M001". ThrowsAny accepts any exception
        ' type, derived ones included, so the test does not depend on which error each window
        ' raises.
        lines.Columns.Add("REF")
        lines.Rows.Add("M001")
        ' The three windows are built but never shown, and Using disposes all of them even when an
        ' assertion fails.
        Using catalogue As New frmCatalogos, simple As New frmCatalogosSimple, element As New frmElementoGrupoCatalogo
            Assert.ThrowsAny(Of Exception)(Sub() catalogue.Agrupar(lines))
            Assert.ThrowsAny(Of Exception)(Sub() simple.Agrupar(lines))
            Assert.ThrowsAny(Of Exception)(Sub() element.Agrupar(lines))
        End Using
    End Sub

    <Fact>
    Public Sub RebuildingAGroupLineFillsStyleAndIdEstiloAsApplyingAPanelDoes()
        ' The selected quote line of a group copied from the catalogue ("copiar", add to order).
        AppData.gg_dsLineasDetalle = New DataSet
        ' Columns are added without a type, so every value is a String, and Rows.Add fills them in
        ' this order. Style and id_estilo start empty, so any value found after the call comes
        ' from the rebuild.
        Dim lines = AppData.gg_dsLineasDetalle.Tables.Add("lineas_detalle")
        For Each c In {"FABRICANTE", "REF", "RES", "posiciones", "numero_linea", "style", "id_estilo", "codigo_articulo"}
            lines.Columns.Add(c)
        Next
        Dim line = lines.Rows.Add("PRUEBA", "G001", "Grupo", "1|1", "1", "", "", "G001")
        ' The form's fields repeat the row's manufacturer, reference, description and positions
        ' "1|1". RebuildPositionRows is private, so it is called by reflection. The row stays in
        ' the shared gg_dsLineasDetalle, so its new values are read after the form is disposed.
        Using f As New frmCatalogos With {.g_fabricante_catalogo = "PRUEBA", .g_ref = "G001", .g_res = "Grupo", .g_posiciones = "1|1"}
            f.GetType().GetMethod("RebuildPositionRows", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        End Using
        ' As ApplyPanelSelection writes them: the "+ " list to style, the style string to id_estilo.
        Assert.Equal("+", line("style"))
        Assert.Equal("00NN", line("id_estilo"))
    End Sub

    <Fact>
    Public Sub PrintingTheCatalogueListsItsReferencesInTheViewer()
        OpenMainDatabase()
        MakeCatalogue("PRUEBA_X_01.mdb")
        ' The listing is opened directly, not from a catalogue window, so the catalogue connection
        ' is set here by hand to the file MakeCatalogue made.
        AppData.gg_cnCatalogo = DataLayer.DL_General.Conexion("PRUEBA_X_01.mdb")
        Dim shown As String
        ' As the catalogue window's print button opens it.
        Using listing As New frmImprimirCatalogo With {.g_nombre_catalogo = "PRUEBA: CATALOGO 01", .g_catalogoDLS = "PRUEBA_X_01.mdb"}
            listing.Show()
            Find(Of CheckBox)(listing, "chkMostrarImagenes").Checked = False ' the test catalogue has no images
            shown = PrintingTests.ViewerText(listing, Sub() Find(Of Button)(listing, "btnImprimir").PerformClick())
        End Using
        Assert.Contains("remite = PRUEBA: CATALOGO 01", shown)
        ' Assert.Matches takes a regular expression where \t is a tab and ".*" does not cross a
        ' line break. M001 and "Mesa de comedor" must therefore be tab-separated fields of one
        ' line.
        Assert.Matches("\tM001\t.*\tMesa de comedor\t", shown)
    End Sub

    <Fact>
    Public Sub OpeningACatalogueWithoutItsFileSaysSoAndOpensNothing()
        OpenMainDatabase()
        ' Only OTRO_X_02.mdb exists, so the PRUEBA catalogue "01" picked below has no file in the
        ' folder.
        MakeCatalogue("OTRO_X_02.mdb")
        Using f As New frmCatalogos(1)
            f.Show()
            Member(Of ListView)(f, "ItemList").Items.Add(New ListViewItem("PRUEBA") With {.Tag = "PRUEBA"}).Selected = True
            Dim catalogues = Member(Of ListView)(f, "DetailList")
            catalogues.Items.Add(New ListViewItem("CATALOGO 01") With {.Tag = "01"}).Selected = True
            ' Exactly one message box must appear for the missing file.
            Assert.Equal(1, ClosingMessages(Sub() Raise(catalogues, "OnDoubleClick", EventArgs.Empty)))
            ' The test expects "catalogoDLS" here rather than a file name, so no catalogue was
            ' taken.
            Assert.Equal("catalogoDLS", f.g_catalogoDLS)
        End Using
    End Sub

    <Fact>
    Public Sub SearchByReferenceListsTheTreeReferencesThatMatchAndNothingForNoMatch()
        MakeCatalogue("PRUEBA_X_01.mdb")
        DataLayer.DL_General.Conexion("PRUEBA_X_01.mdb")
        Using owner As New frmCatalogos, f As New frmBuscarRefCatalogos
            ' Keys have the form "reference,description,", such as "M001,Mesa,". The search window
            ' reads them from its owner's g_hash_entidades, hence the Owner set below.
            owner.g_hash_entidades = New Hashtable From {{"M001,Mesa,", Nothing}, {"S001,Silla,", Nothing}} ' as the tree leaves them
            f.Owner = owner ' as Ctrl+B in the catalogue window opens it
            f.Show()
            Dim filter = Member(Of TextBox)(f, "FilterTextBox"), results = Member(Of ListView)(f, "ResultList")
            ' Each change of the filter text runs the search. "M0" matches only "M001,Mesa,",
            ' which shows as "M001 Mesa" with item name "M001+1"; "ZZ" matches neither key.
            filter.Text = "M0"
            Assert.Equal({"M001 Mesa"}, results.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal("M001+1", results.Items(0).Name)
            filter.Text = "ZZ"
            Assert.Empty(results.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ImagePreviewShowsTheQuoteImagesAndEnlargesOneOnClick()
        OpenMainDatabase()
        ' Raw bytes in IMAGEN with IMPRIMIR 1 must give one panel titled "Plano" with its print
        ' box ticked. Clicking its small picture must show the large panel.
        StoreQuoteImage("IMAGEN", png)
        Using f As New frmPrevImagenes
            f.Show()
            Dim panel = Assert.Single(f.FlowLayoutPanel1.Controls.OfType(Of panelPrevImagenes))
            Assert.Equal("Plano", Member(Of TextBox)(panel, "txtNombrePlano").Text)
            Assert.True(panel.chkImprimir.Checked)
            Raise(Member(Of PictureBox)(panel, "pboxImagen"), "OnClick", EventArgs.Empty)
            Assert.True(Member(Of Panel)(f, "panelImagenGrande").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ImagePreviewShowsAnImageStoredCompressedInFicheroAsTheFormAddsIt()
        OpenMainDatabase()
        ' The temporary folder is pointed at this test's own folder before the screen reads the
        ' image.
        AppData.gg_rutaTmpLanneRix = _dir
        StoreQuoteImage("FICHERO", DataLayer.DL_General.comprimir(png)) ' as btnSeleccionarImagen stores it
        Using f As New frmPrevImagenes
            f.Show()
            ' A width of 1 shows that the compressed FICHERO bytes were turned back into the same
            ' image as png.
            Assert.Equal(1, Member(Of PictureBox)(Assert.Single(f.FlowLayoutPanel1.Controls.OfType(Of panelPrevImagenes)), "pboxImagen").Image.Width)
        End Using
    End Sub

    <Fact>
    Public Sub ImagePreviewShowsAnImageAddedToAQuoteThatHasOneBesideIt()
        OpenMainDatabase()
        AppData.gg_rutaTmpLanneRix = _dir
        File.WriteAllBytes(_dir & "alzado.png", png)
        StoreQuoteImage("IMAGEN", png)
        Using f As New frmPrevImagenes, t As New Timer With {.Interval = 200}
            f.Show()
            ' The file name is set before the dialog opens, so pressing "Open" accepts alzado.png
            ' without any typing.
            Member(Of OpenFileDialog)(f, "OpenFileDialog1").FileName = _dir & "alzado.png"
            AddHandler t.Tick, Sub() ' the user opens the file the dialog offers
                                   For Each d In Application.OpenForms.OfType(Of Form)().Where(Function(m) m IsNot f).ToList()
                                       d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                   Next
                               End Sub
            ' The timer ticks while the modal dialog runs its own message loop. Every open form
            ' other than f is taken for the dialog, and its "Open" button is pressed.
            t.Start()
            Find(Of Button)(f, "btnSeleccionarImagen").PerformClick()
            ' The stored image must come first and the chosen file after it, so adding an image to
            ' a quote that already has one keeps the old one.
            Assert.Equal({"plano.png", "alzado.png"}, f.FlowLayoutPanel1.Controls.OfType(Of panelPrevImagenes).Select(Function(p) p.nombre))
        End Using
    End Sub

    <Fact>
    Public Sub ElementWindowShowsTheQuoteLineElementFromItsCatalogue()
        OpenMainDatabase()
        MakeCatalogue("PRUEBA_X_01.mdb")
        ' Same setup as the first element test: id "7" matches the row's ide_elemento_grupo 7, and
        ' PRUEBA with X must lead to PRUEBA_X_01.mdb.
        AppData.gg_ldElementos = New LineaDetalleElementos With {.id = "7", .codigo_fabricante = "PRUEBA", .codigo_catalogo = "X", .ref = "M001", .res = "Mesa"}
        AppData.gg_dsLineasDetalle = New DataSet
        AppData.gg_dsLineasDetalle.Tables.Add("lineas_detalle").Columns.AddRange({New DataColumn("ide_elemento_grupo", GetType(Integer)), New DataColumn("imagen", GetType(Byte())), New DataColumn("imagen_comp", GetType(Byte()))})
        AppData.gg_dsLineasDetalle.Tables(0).Rows.Add(7)
        ' As the quote window opens it for the selected element line (Lannerix.ResizeDetailControls).
        Using f As New frmElementoGrupoCatalogo With {.g_codigo_fabricante = "PRUEBA", .g_codigo_catalogo = "X", .g_ref = "M001", .g_tipo = "2"}
            f.Show()
            Dim panel = Assert.Single(Member(Of FlowLayoutPanel)(f, "FlowLayoutPanel1").Controls.OfType(Of ucPanelInfoElemento))
            ' The element panel's code box must show the reference M001 read from the catalogue.
            Assert.Equal("M001", Member(Of TextBox)(panel, "txtCodigo").Text)
            Assert.Equal("PRUEBA_X_01.mdb", f.g_catalogoDLS)
        End Using
    End Sub

    <Fact>
    Public Sub AnArticleWithoutATypeIsFoundInItsCatalogue()
        MakeCatalogue("PRUEBA_X_01.mdb")
        DataLayer.DL_General.Conexion("PRUEBA_X_01.mdb")
        ' The test catalogue's articles have no TIPO_ARTICULO; group "1" reads GRUPO_ELEMENTO 0.
        Dim datos = DataLayer.DL_General.getDatosDLSSimple("PRUEBA_X_01.mdb", "PRUEBA", "X", "M001", "", "", "", "", "", "", "", "", "", "", False, "1", False, "", "", False, False, False)
        ' p_error and p_referencia are private fields of DatosDLS, read by reflection. No error
        ' plus reference M001 means the article was found although it has no type.
        Assert.False(CBool(GetType(nspaceLannerix.Lannerix.DatosDLS).GetField("p_error", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(datos)))
        Assert.Equal("M001", GetType(nspaceLannerix.Lannerix.DatosDLS).GetField("p_referencia", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(datos))
    End Sub

    <Fact>
    Public Sub SimpleCatalogueTreeAddsANodeForTheRowItsQueryReads()
        MakeCatalogue("PRUEBA_X_01.mdb")
        DataLayer.DL_General.Conexion("PRUEBA_X_01.mdb")
        ' gg_cnCatalogo is used right after the Conexion call, so the test depends on that call
        ' having set it to PRUEBA_X_01.mdb. The table below is added to that catalogue.
        Dim command = AppData.gg_cnCatalogo.CreateCommand()
        command.CommandText = "CREATE TABLE NOMBRESEQUIPOS (ID INTEGER, Nombre TEXT, Nivel INTEGER, tipo INTEGER, imagen INTEGER, IDPertenencia INTEGER)"
        command.ExecuteNonQuery()
        ' One top-level row: ID 5, "Mesas", Nivel 1, with no IDPertenencia. crearArbol at level 1
        ' must make it the only child of the first root node.
        command.CommandText = "INSERT INTO NOMBRESEQUIPOS VALUES (5, 'Mesas', 1, 1, 2, NULL)"
        command.ExecuteNonQuery()
        Using f As New frmCatalogosSimple With {.g_hash_entidades = New Hashtable}
            ' Both lists need a selected "PRUEBA" item before crearArbol runs.
            For Each list In {Member(Of ListView)(f, "ItemsListView"), Member(Of ListView)(f, "DetailListView")}
                list.Handle.ToString() ' Mono's ListView reports a selection only once it has a handle
                list.Items.Add("PRUEBA").Selected = True
            Next
            f.crearArbol("NOMBRESEQUIPOS", 1)
            Assert.Equal({"Mesas"}, Member(Of TreeView)(f, "CategoryTree").Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        End Using
    End Sub
    <Fact>
    Public Sub OpeningASimpleChapterReadsItsOwnMaintenanceFlag()
        MakeCatalogue("PRUEBA_X_01.mdb")
        DataLayer.DL_General.Conexion("PRUEBA_X_01.mdb")
        Dim command = AppData.gg_cnCatalogo.CreateCommand()
        ' Minimal chapter tables. BDTCAPITULO holds one chapter, C2 (id 2, Tipo 3). Capitulos
        ' holds two rows: chapter 1 with mantenimiento 1 and chapter 2 with 0.
        For Each statement In {"CREATE TABLE BDTCAPITULO (Idcapitulo INTEGER, Codigo TEXT, Unidad TEXT, Resumen TEXT, Texto TEXT, Precio DOUBLE, Tipo INTEGER)",
                         "CREATE TABLE capitulos (idcapitulo INTEGER, mantenimiento INTEGER)",
                         "CREATE TABLE precios_sub (padre INTEGER, precio INTEGER)",
                         "CREATE TABLE certificados (padre INTEGER, certificado INTEGER)",
                         "CREATE TABLE imagenes (padre INTEGER, idcapitulo INTEGER, imagen BLOB, tiene_imagen TEXT)",
                         "INSERT INTO BDTCAPITULO VALUES (2, 'C2', 'ud', 'Capitulo dos', 'Texto', 0, 3)",
                         "INSERT INTO capitulos VALUES (1, 1)", "INSERT INTO capitulos VALUES (2, 0)"}
            command.CommandText = statement
            command.ExecuteNonQuery()
        Next
        ' The image row reuses the png bytes for chapter 2, with tiene_imagen 'True'.
        command.CommandText = "INSERT INTO imagenes VALUES (2, 2, @imagen, 'True')"
        command.Parameters.AddWithValue("@imagen", Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAYAAAAfFcSJAAAADUlEQVR42mNk+M9QDwADhgGAWjR9awAAAABJRU5ErkJggg=="))
        command.ExecuteNonQuery()
        Using f As New frmCatalogosSimple
            ' Code "C2" and type "3" match the BDTCAPITULO row.
            f.crearPanelInfo("C2", "3")
            Dim field = Function(o As Object, name As String) o.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
            Dim entity = field(f, "_currentEntity") ' the chapter the panel shows
            ' _currentEntity and its fields are private, so they are read with the field lambda.
            ' C2 is id 2, whose mantenimiento is 0, so _cumulative must be False; reading chapter
            ' 1's row would give True.
            Assert.Equal("C2", field(entity, "_code"))
            Assert.False(CBool(field(entity, "_cumulative"))) ' its own flag, not the first chapter's
        End Using
    End Sub
End Class
