Imports System.Reflection
Imports System.Windows.Forms
Imports nspaceLannerix
Imports AppGlobals

''' <summary>
''' Customers, master data, company, configuration and users, through the forms' own
''' code on a database made from the shipped schema (db/customers.sql, then the other main-database
''' scripts) through the Jet stand-in. Mensaje dialogs are answered by a timer, as a user would.
''' </summary>
<Collection("AppData")>
Public Class CustomersTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance of the class, so the GUID gives every test a fresh folder
    ''' and a fresh database. Nothing is carried over from earlier tests except the AppData globals.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-customers-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        ' Creates an empty LanneRix.mdb first, so OpenMainDatabase has a file at the path the
        ' forms expect. The globals for the log, the language DataSet and the user are set before
        ' the database opens.
        File.WriteAllBytes(Path.Combine(_dir, "LanneRix.mdb"), {})
        AppData.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
        AppData.gg_dsIdiomas = New DataSet
        AppData.gg_usuario_lannerix = "test"
        OpenMainDatabase(Path.Combine(_dir, "LanneRix.mdb"), "customers.sql")
    End Sub

    ''' <summary>
    ''' Builds the connection by reflection from a type name resolved in AppData's assembly, with a
    ''' Jet OLE DB connection string. If that assembly has no such type, GetType returns Nothing and
    ''' CreateInstance throws.
    ''' </summary>
    Private Shared Function Connection(file As String) As Object
        Return Activator.CreateInstance(GetType(AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
    End Function

    ''' <summary>A control by the form's field name (the designer may name it otherwise).</summary>
    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        ' Looks for an instance property of that name, public or not, and returns its value. Only
        ' when there is none does it search the control tree recursively. There, (0) throws
        ' IndexOutOfRangeException if no control has the name, and CType throws if the control is
        ' not a T.
        Dim field = owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Return CType(If(field IsNot Nothing, field.GetValue(owner), owner.Controls.Find(name, True)(0)), T)
    End Function

    Private Shared Function [Call](target As Object, method As String, ParamArray args As Object()) As Object
        ' Reaches private handlers and helpers by name, public or not. The arguments must match
        ' the method's parameters in number and type, or Invoke throws. A method missing under
        ' that name gives Nothing, so Invoke fails with NullReferenceException.
        Return target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>Runs the action, answering each Mensaje with "Si"/"OK" (yes) or "Cancelar"; gives the texts shown.</summary>
    Private Shared Function Answering(yes As Boolean, action As Action) As List(Of String)
        ' Collects the text of every Mensaje the timer answers, in the order they appeared.
        ' Callers use Single() on it, which also fails if there was no dialog or more than one.
        Dim shown As New List(Of String)
        ' A Windows Forms Timer ticks on the UI thread. Its handler therefore runs only while the
        ' thread pumps messages, for example while the action is waiting in a modal dialog. The
        ' Using block stops and disposes it after the action, so no stray ticks reach the next
        ' test.
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' ToList takes a snapshot because clicking a button can close
                                   ' the dialog, which would change OpenForms during the loop.
                                   For Each m In Application.OpenForms.OfType(Of Mensaje)().ToList()
                                       shown.Add(Find(Of Label)(m, "lblTextoMsg").Text)
                                       ' Only visible buttons count: the panel may hold buttons
                                       ' that the chosen button set hides.
                                       Dim buttons = m.Controls.Find("FlowLayoutPanel1", True)(0).Controls.OfType(Of Button)().Where(Function(b) b.Visible)
                                       Dim pick = If(yes, buttons.FirstOrDefault(Function(b) b.Text = "Si" OrElse b.Text = "OK"), buttons.FirstOrDefault(Function(b) b.Text = "Cancelar"))
                                       ' If no button has the wanted caption, the first visible
                                       ' one is clicked, so a one-button dialog is still closed.
                                       ' First() throws if no button is visible.
                                       If pick Is Nothing Then pick = buttons.First()
                                       pick.PerformClick()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closes the main connection opened in the constructor. The "AppData" collection keeps
        ' these tests from running in parallel on the shared globals.
        AppData.gg_cnLanneRix.Close()
    End Sub

    <Fact>
    Public Sub MensajeAnswersSiOkAndCancel()
        Dim answer As Mensaje.respuesta
        ' A "yes" answer clicks "Si" and must come back as respuesta.si.
        Answering(True, Sub() answer = DataLayer.DL_General.Msg("¿Seguro?", "t", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta))
        Assert.Equal(Mensaje.respuesta.si, answer)
        ' With yes False, the timer picks "Cancelar" if it is visible, otherwise the first visible
        ' button. The Msg result must be respuesta.no.
        Answering(False, Sub() answer = DataLayer.DL_General.Msg("¿Seguro?", "t", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta))
        Assert.Equal(Mensaje.respuesta.no, answer)
        ' An OKOnly dialog has "OK" picked and must return respuesta.ok.
        Answering(True, Sub() answer = DataLayer.DL_General.Msg("Hecho", "t", DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion))
        Assert.Equal(Mensaje.respuesta.ok, answer)
    End Sub

    <Fact>
    Public Sub ShippingMethodsAreAddedRefusedTwiceAndKeptWhileAClientUsesThem()
        Using frm As New frmAgregarFenvio
            frm.Show()
            Dim box = Find(Of TextBox)(frm, "txtFEnvio")
            box.Text = "Agencia"
            ' With no list selection, guardar inserts. The two saves are expected to give ids 1
            ' and 2, as the later check on id 2 relies on.
            [Call](frm, "guardar")
            box.Text = "Correo"
            [Call](frm, "guardar")
            ' The count is compared with a Long, so Scalar's boxed value must be a Long as well as
            ' equal to 2.
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM Fenvio"))
            box.Text = "Correo"
            ' The duplicate name must be refused with exactly one message, and the row count must
            ' stay at 2.
            Dim shown = Answering(True, Sub() [Call](frm, "guardar"))
            Assert.Contains("Ya existe", shown.Single())
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM Fenvio"))

            Dim list = Find(Of ListBox)(frm, "ltbFEnvio")
            ' Selecting index 1 (Correo) puts the form in edit mode, so the next guardar renames
            ' row 2 instead of inserting.
            list.SelectedIndex = 1
            box.Text = "Mensajero"
            [Call](frm, "guardar")
            Assert.Equal("Mensajero", Scalar("SELECT FEnvio FROM Fenvio WHERE idFenvio = 2"))
            ' Links a client to Agencia's id, read back from the table rather than assumed, so
            ' Agencia is in use.
            Run("INSERT INTO Cliente VALUES (1, " & Scalar("SELECT idFenvio FROM Fenvio WHERE FEnvio = 'Agencia'").ToString & ");")
            list.SelectedIndex = 0
            ' Index 0 is Agencia, in use, so deleting it must be refused with a single message.
            shown = Answering(True, Sub() [Call](frm, "eliminar"))
            Assert.Contains("asignada a algún cliente", shown.Single())
            list.SelectedIndex = 1
            ' Index 1 is Mensajero. Once it is confirmed and deleted, MAX(FEnvio) is 'Agencia'; it
            ' would be 'Mensajero' if the row were still there, since M sorts after A.
            Assert.Contains("¿Desea borrar", Answering(True, Sub() [Call](frm, "eliminar")).Single())
            Assert.Equal("Agencia", Scalar("SELECT MAX(FEnvio) FROM Fenvio"))
        End Using
    End Sub

    <Fact>
    Public Sub AShippingMethodPickedAfterAnotherUserDeletedOneAboveItIsTheOneEdited()
        ' The three rows exist before the form opens, so its list is loaded with all of them.
        Run("INSERT INTO Fenvio (idFenvio, FEnvio) VALUES (1, 'Agencia');" & vbLf & "INSERT INTO Fenvio (idFenvio, FEnvio) VALUES (2, 'Correo');" & vbLf & "INSERT INTO Fenvio (idFenvio, FEnvio) VALUES (3, 'Mensajero');")
        Using frm As New frmAgregarFenvio
            frm.Show()
            ' Row 1 is deleted behind the form's back, so its list still shows three entries while
            ' the table has two.
            Run("DELETE FROM Fenvio WHERE idFenvio = 1;")
            Dim list = Find(Of ListBox)(frm, "ltbFEnvio")
            ' Index 2 still shows Mensajero, id 3. The save must edit id 3, not the third row of
            ' the current table, which no longer exists.
            list.SelectedIndex = 2
            Dim box = Find(Of TextBox)(frm, "txtFEnvio")
            Assert.Equal("Mensajero", box.Text)
            box.Text = "Urgente"
            [Call](frm, "guardar")
            ' Read in id order, Correo (2) then Urgente (3): the rename hit id 3 and no row was
            ' added or lost.
            Assert.Equal("Correo,Urgente", Scalar("SELECT group_concat(FEnvio) FROM (SELECT FEnvio FROM Fenvio ORDER BY idFenvio)"))
        End Using
    End Sub

    <Fact>
    Public Sub PaymentMethodsAreAddedRefusedTwiceAndKeptWhileAClientHasThem()
        Using frm As New frmAgregarFpago
            frm.Show()
            Dim box = Find(Of TextBox)(frm, "txtFPago")
            Dim list = Find(Of ListBox)(frm, "ltbFPago")
            box.Text = "Contado"
            ' btnConfirmarEdicionFPago both inserts and renames, depending on whether a list entry
            ' is selected.
            [Call](frm, "btnConfirmarEdicionFPago")
            box.Text = "Recibo"
            [Call](frm, "btnConfirmarEdicionFPago")
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM FPago"))
            box.Text = "Recibo"
            ' The duplicate check here reports "ya existe" in lower case. Assert.Contains is
            ' case-sensitive.
            Assert.Contains("ya existe", Answering(True, Sub() [Call](frm, "btnConfirmarEdicionFPago")).Single())

            list.SelectedIndex = 1
            box.Text = "Pagaré"
            [Call](frm, "btnConfirmarEdicionFPago")
            Assert.Equal("Pagaré", Scalar("SELECT FPago FROM FPago WHERE idFPago = 2"))

            ' A client whose fpa is 1 makes the first payment method, Contado, in use.
            Run("INSERT INTO CLIENTES (id, fpa) VALUES (7, 1);")
            list.SelectedIndex = 0
            Assert.Contains("asociada a algún cliente", Answering(True, Sub() [Call](frm, "eliminarFPago")).Single())
            list.SelectedIndex = 1
            Assert.Contains("¿Está seguro", Answering(True, Sub() [Call](frm, "eliminarFPago")).Single())
            ' With Pagaré deleted, only Contado is left. MAX would be 'Pagaré' if it remained,
            ' since P sorts after C.
            Assert.Equal("Contado", Scalar("SELECT MAX(FPago) FROM FPago"))
        End Using
    End Sub

    <Fact>
    Public Sub ProvincesAndTownsAreAddedAndKeptWhileSomethingUsesThem()
        Using frm As New frmAgregarProvincia
            frm.Show()
            Dim box = Find(Of TextBox)(frm, "txtProvincia")
            ' Clears any selection first, so botonOK adds a province rather than editing one.
            [Call](frm, "ClearProvinceInput")
            box.Text = "Teruel"
            [Call](frm, "botonOK")
            Assert.Equal("Teruel", Scalar("SELECT provinciaNombre FROM tblProvincias"))
            ' Cleared again so that the second Teruel is a new entry and meets the duplicate
            ' check, not a rename of itself.
            [Call](frm, "ClearProvinceInput")
            box.Text = "Teruel"
            Assert.Contains("Ya existe", Answering(True, Sub() [Call](frm, "botonOK")).Single())
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblProvincias"))
        End Using

        Using frm As New frmAgregarLocalidad
            ' Set before Show, so the form loads the towns of province 1, the Teruel row just
            ' inserted.
            frm.g_indice_provincia = 1
            frm.Show()
            Dim box = Find(Of TextBox)(frm, "txtLocalidad")
            box.Text = "Alcañiz"
            [Call](frm, "GuardarRecord")
            Assert.Equal("Alcañiz", Scalar("SELECT poblacionNombre FROM tblPoblaciones WHERE ProvinciaID = 1"))
            ' A client whose dirloc is 1 makes the town in use, so deleting it must be refused.
            Run("INSERT INTO CLIENTES (id, dirloc) VALUES (3, 1);")
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = 0
            Assert.Contains("asignada a algún cliente", Answering(True, Sub() [Call](frm, "EliminarRecordLocalidades")).Single())
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblPoblaciones"))
            Run("DELETE FROM CLIENTES;")
            ' Going through -1 makes setting 0 a real change. Setting a ListBox to the index it
            ' already has raises no SelectedIndexChanged, so the text box and edit state would not
            ' reload.
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = -1
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = 0
            box.Text = "Calanda"
            ' With the town selected, GuardarRecord renames it. The single-row Scalar shows no
            ' second row was added.
            [Call](frm, "GuardarRecord")
            Assert.Equal("Calanda", Scalar("SELECT poblacionNombre FROM tblPoblaciones"))
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = 0
            Answering(True, Sub() [Call](frm, "EliminarRecordLocalidades"))
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tblPoblaciones"))
            ' Puts a town back under province 1, so the next province form has a reason to refuse
            ' deleting Teruel.
            Run("INSERT INTO tblPoblaciones VALUES (5, 'Calanda', 1);")
        End Using

        Using frm As New frmAgregarProvincia
            frm.Show()
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = 0
            ' The refusal mentions the province's towns, and the province row stays.
            Assert.Contains("poblaciones", Answering(True, Sub() [Call](frm, "botonBorrar")).Single())
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblProvincias"))
        End Using

        Run("DELETE FROM tblPoblaciones;")
        Using frm As New frmAgregarProvincia
            frm.Show()
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = -1
            ' The same -1 then 0 step selects Teruel with a change event, so botonOK renames it to
            ' Soria.
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = 0
            Find(Of TextBox)(frm, "txtProvincia").Text = "Soria"
            [Call](frm, "botonOK")
            Assert.Equal("Soria", Scalar("SELECT provinciaNombre FROM tblProvincias"))
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = 0
            ' Now that no town refers to it, the delete is confirmed and the table ends empty.
            Answering(True, Sub() [Call](frm, "botonBorrar"))
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM tblProvincias"))
        End Using
    End Sub

    <Fact>
    Public Sub AProvinceTypedAsTheFormOpensIsAddedNotPutInTheFirstOnesPlace()
        Run("INSERT INTO tblProvincias VALUES (1, 'Teruel');")
        Using frm As New frmAgregarProvincia
            frm.Show()
            ' Text is typed with nothing selected. The form must add a second province and leave
            ' id 1 as Teruel.
            Find(Of TextBox)(frm, "txtProvincia").Text = "Soria"
            [Call](frm, "botonOK")
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tblProvincias"))
            Assert.Equal("Teruel", Scalar("SELECT provinciaNombre FROM tblProvincias WHERE ProvinciaID = 1"))
        End Using
    End Sub

    <Fact>
    Public Sub AProvinceTypedAfterADeleteIsAddedNotPutInTheNextOnesPlace()
        Run("INSERT INTO tblProvincias VALUES (1, 'Huesca');" & vbLf & "INSERT INTO tblProvincias VALUES (2, 'Teruel');")
        Using frm As New frmAgregarProvincia
            frm.Show()
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = 1
            ' Deletes Teruel (index 1). Whatever the form was tracking for that entry must not
            ' make the next save overwrite another row.
            Answering(True, Sub() [Call](frm, "botonBorrar"))
            Find(Of TextBox)(frm, "txtProvincia").Text = "Soria"
            [Call](frm, "botonOK")
            ' The inner query orders by name. Huesca,Soria shows Teruel is gone, Huesca is
            ' untouched and Soria was added as a new row.
            Assert.Equal("Huesca,Soria", Scalar("SELECT group_concat(provinciaNombre) FROM (SELECT provinciaNombre FROM tblProvincias ORDER BY 1)"))
        End Using
    End Sub

    <Fact>
    Public Sub AProvinceKeptForItsTownsStaysListedAndIsNotAddedTwice()
        Run("INSERT INTO tblProvincias VALUES (1, 'Teruel');" & vbLf & "INSERT INTO tblPoblaciones VALUES (5, 'Alcañiz', 1);")
        Using frm As New frmAgregarProvincia
            frm.Show()
            Find(Of ListBox)(frm, "ltbProvincias").SelectedIndex = 0
            ' The delete is refused because Alcañiz refers to Teruel.
            Answering(True, Sub() [Call](frm, "botonBorrar"))
            ' After a refused delete the list must still show the province, once.
            Assert.Equal(1, Find(Of ListBox)(frm, "ltbProvincias").Items.Count)
            [Call](frm, "ClearProvinceInput")
            Find(Of TextBox)(frm, "txtProvincia").Text = "Teruel"
            ' Typing the kept name again goes through the duplicate check, so the table still
            ' holds one row.
            Answering(True, Sub() [Call](frm, "botonOK"))
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tblProvincias"))
        End Using
    End Sub

    <Fact>
    Public Sub ATownIsRenamedWithNoInsertBeforeIt()
        Run("INSERT INTO tblProvincias VALUES (1, 'Teruel');" & vbLf & "INSERT INTO tblPoblaciones VALUES (5, 'Alcañiz', 1);")
        Using frm As New frmAgregarLocalidad
            frm.g_indice_provincia = 1
            frm.Show()
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = -1
            ' Reselects through -1 so the change event loads Alcañiz into the form.
            Find(Of ListBox)(frm, "ltbLocalidades").SelectedIndex = 0
            Find(Of TextBox)(frm, "txtLocalidad").Text = "Calanda"
            [Call](frm, "GuardarRecord")
            ' The rename keeps PoblacionID 5, showing it updated in place.
            Assert.Equal("Calanda", Scalar("SELECT poblacionNombre FROM tblPoblaciones WHERE PoblacionID = 5"))
            [Call](frm, "NuevoFrmLocalidad") ' F5: the last name is Shared and would turn the next opening's insert into a rename
        End Using
    End Sub

    <Fact>
    Public Sub CustomersAreListedByNameAndAnEmptyNameIsRefused()
        ' Zoe is inserted before Ana, so the name order in the list cannot come from insertion
        ' order.
        Run("INSERT INTO CLIENTES (cod_cli, nom_cli, prov_cli, loc_cli) VALUES ('C2', 'Zoe', 'Teruel', 'Alcañiz');" & vbLf &
            "INSERT INTO CLIENTES (cod_cli, nom_cli, prov_cli, loc_cli) VALUES ('C1', 'Ana', 'Huesca', 'Jaca');")
        Using frm As New frmAgregarCliente
            frm.Show()
            Dim list = Find(Of ListView)(frm, "ClientList")
            ' SubItems(1) is the second column, which holds nom_cli. The list is sorted by it.
            Assert.Equal({"Ana", "Zoe"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))

            ' A province in the filter leaves only its clients' towns.
            Dim provinces = Find(Of ComboBox)(frm, "StateCombo")
            Dim towns = Find(Of ComboBox)(frm, "CityCombo")
            provinces.SelectedValue = "Huesca"
            ' The town source starts with an empty entry, then only the towns of Huesca's clients.
            ' Alcañiz, Teruel's, is left out.
            Assert.Equal({"", "Jaca"}, CType(towns.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("loc_cli").ToString))

            Find(Of TextBox)(frm, "CodeTextBox").Text = "C3"
            Find(Of TextBox)(frm, "SearchInput").Text = ""
            ' Called without Answering. If SaveClient showed a modal Mensaje here, nothing would
            ' answer it. With SearchInput empty it returns False and inserts nothing.
            Assert.False(CBool([Call](frm, "SaveClient", False)))
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM CLIENTES"))
        End Using
    End Sub

    <Fact>
    Public Sub CustomersListShowsHowManyThereAre()
        Run("INSERT INTO CLIENTES (cod_cli, nom_cli) VALUES ('C1', 'Ana');")
        Using frm As New frmAgregarCliente
            frm.Show()
            ' The status label ends with the row count in brackets: one client gives "(1)".
            Assert.EndsWith("(1)", Find(Of Label)(frm, "StatusLabel").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CustomersExportToExcelAndClosingQuitsIt()
        Run("INSERT INTO CliPresClientes (cli_cod, cli_dna) VALUES ('C1', 'Ana');" & vbLf & "INSERT INTO CliPresClientes (cli_cod, cli_dna) VALUES ('C2', 'Zoe');")
        ' The export path is fixed in the temp folder. Deleting it first makes the Exists check
        ' show the file came from this export.
        Dim csv = Path.Combine(Path.GetTempPath(), "Criterios.csv")
        File.Delete(csv)
        ' Not in a Using block, so that Close is what disposes the form and IsDisposed checks
        ' that.
        Dim frm As New frmAgregarCliente
        frm.Show()
        ' The first checkbox in OptionsGroup picks a column. The export needs at least one.
        CType(Find(Of GroupBox)(frm, "OptionsGroup").Controls(0), CheckBox).Checked = True
        [Call](frm, "ExportToExcel")
        Assert.True(File.Exists(csv))
        Assert.Equal(2 + 5, File.ReadAllLines(csv).Length) ' the two clients' rows below the headings
        ' Deleted after the export so that the later Exists check can only pass if the file is
        ' written again during Close.
        File.Delete(csv)
        frm.Close()
        Assert.True(frm.IsDisposed)
        Assert.True(File.Exists(csv)) ' closing quits Excel, which saves its workbook again
    End Sub

    <Fact>
    Public Sub CustomersExportPutsEachChosenFieldUnderItsHeading()
        Run("INSERT INTO CliPresClientes (cli_cod, cli_dna, cli_dir) VALUES ('C1', 'Ana', 'Mayor 1');")
        Dim csv = Path.Combine(Path.GetTempPath(), "Criterios.csv")
        Using frm As New frmAgregarCliente
            frm.Show()
            Dim boxes = Find(Of GroupBox)(frm, "OptionsGroup").Controls
            ' A checkbox's Tag holds a select expression, table.column as alias. The two tags here
            ' choose the fields, and the checking order sets the column order.
            boxes(0).Tag = "CliPresClientes.Cli_dna as colNombre"
            boxes(1).Tag = "CliPresClientes.Cli_dir as colDireccion"
            CType(boxes(0), CheckBox).Checked = True
            CType(boxes(1), CheckBox).Checked = True
            [Call](frm, "ExportToExcel")
            ' ReadAllLines(csv)(4) is the fifth line. It must start with the name and then the
            ' address, in the order of the checkboxes.
            Assert.StartsWith("Ana,Mayor 1,", File.ReadAllLines(csv)(4))
        End Using
        File.Delete(csv)
    End Sub

    <Fact>
    Public Sub ConfigurationListsTheLanguagesAndTurnsFtpOnAndOff()
        Dim languages = Path.Combine(_dir, "Idiomas.mdb")
        ' An empty Idiomas.mdb is opened through Connection, and the IDIOMAS table is created on
        ' it before the form loads.
        File.WriteAllBytes(languages, {})
        AppData.gg_cnIdiomas = Connection(languages)
        AppData.gg_cnIdiomas.Open()
        Dim command = AppData.gg_cnIdiomas.CreateCommand()
        command.CommandText = "CREATE TABLE IDIOMAS (ID INTEGER PRIMARY KEY, SPANISH TEXT, ENGLISH TEXT)"
        command.ExecuteNonQuery()
        AppData.gg_LanguageDeco = ""
        ' Names the column the preference points to. The list entries come from the table's
        ' columns after ID.
        AppData.gg_idiomaBBDDPreferencias = "ENGLISH"
        Using frm As New frmConfiguracion
            frm.Show()
            [Call](frm, "cargarIdiomas")
            Dim list = Find(Of CheckedListBox)(frm, "CheckedListLanguages")
            Assert.Equal({"SPANISH", "ENGLISH"}, list.Items.Cast(Of String))
            ' Only the column named in gg_idiomaBBDDPreferencias is checked.
            Assert.Equal({"ENGLISH"}, list.CheckedItems.Cast(Of String))

            Dim ftp = Find(Of CheckBox)(frm, "CheckConnectionType")
            ' The checkbox and the global are opposites: checked turns gg_conexion_activa_ftp off,
            ' unchecked turns it on.
            ftp.Checked = True
            Assert.False(AppData.gg_conexion_activa_ftp)
            ftp.Checked = False
            Assert.True(AppData.gg_conexion_activa_ftp)

            ' Integers only: amounts lose their decimals (the preference's own SQL is hidden).
            Dim integers = Find(Of CheckBox)(frm, "CheckIntegersOnly")
            ' Unchecking first makes the following check a real change, so CheckedChanged fires
            ' even if the box started checked.
            integers.Checked = False
            integers.Checked = True
            ' Checked gives 0 decimals for amounts, unchecked gives 2.
            Assert.Equal(0, AppData.gg_decimales_importes)
            integers.Checked = False
            Assert.Equal(2, AppData.gg_decimales_importes)
        End Using
    End Sub
    <Fact>
    Public Sub ConfigurationCompactionFailsIntoItsCatchAtTheComCall()
        ' The data path ends with a separator and the temp path is empty. The form is not shown,
        ' and compactarBBDD_Lannerix is called directly.
        AppData.gg_rutaDatosLannerix = _dir & Path.DirectorySeparatorChar
        AppData.gg_rutaTmpLanneRix = ""
        Using frm As New frmConfiguracion
            ' The method must return False after showing exactly one message about compactación.
            Assert.Contains("compactación", Answering(True, Sub() Assert.False(frm.compactarBBDD_Lannerix())).Single())
        End Using
        ' The caught exception is written to the log file set in the constructor. Its type name
        ' must appear there.
        Assert.Contains("InvalidCastException", File.ReadAllText(AppData.gg_ficheroLog))
    End Sub

    <Fact>
    Public Sub SalespeopleAreAddedEditedRefusedTwiceAndDeleted()
        Using frm As New frmAgregarComercial
            frm.Show()
            ' As the form uses them, CodeTextBox holds the surname and NameTextBox the phone.
            Dim surname = Find(Of TextBox)(frm, "CodeTextBox"), phone = Find(Of TextBox)(frm, "NameTextBox")
            Dim list = Find(Of ListView)(frm, "MerchantsListView")
            surname.Text = ""
            phone.Text = "976000001"
            ' An empty surname is refused: Save returns False, and no row is written.
            Answering(True, Sub() Assert.False(CBool([Call](frm, "Save", False))))
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Comerciales"))
            For Each name In {"Pérez", "López"}
                surname.Text = name
                phone.Text = "976000001"
                ' Each new surname asks for confirmation before inserting.
                Assert.Contains("¿Desea insertar", Answering(True, Sub() [Call](frm, "Save", False)).Single())
            Next
            ' Counting distinct idComercial values checks that the two inserts got different ids,
            ' not just two rows.
            Assert.Equal(2L, Scalar("SELECT COUNT(DISTINCT idComercial) FROM Comerciales"))
            surname.Text = "López"
            phone.Text = "1"
            ' A surname already present is refused even with a different phone, and the row count
            ' stays at 2.
            Assert.Contains("Ya existe", Answering(True, Sub() [Call](frm, "Save", False)).Single())
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM Comerciales"))

            ' The row is found by its third column, the surname. Selecting it loads that
            ' salesperson's phone into the form.
            list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = "López").Selected = True
            Assert.Equal("976000001", phone.Text)
            phone.Text = "974111111"
            ' With a row selected, Save asks to update rather than insert.
            Assert.Contains("¿Desea actualizar", Answering(True, Sub() [Call](frm, "Save", False)).Single())
            Assert.Equal("974111111", Scalar("SELECT Telefono FROM Comerciales WHERE Apellidos = 'López'"))

            ' The item is looked up again instead of reused, so the check does not depend on the
            ' earlier item still being in the list after the save.
            list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = "López").Selected = True
            Assert.Contains("¿Desea eliminar", Answering(True, Sub() [Call](frm, "Eliminar")).Single())
            Assert.Equal("Pérez", Scalar("SELECT Apellidos FROM Comerciales"))
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Comerciales"))
        End Using
    End Sub

    <Fact>
    Public Sub PromotionsAreAddedRefusedAndDeleted()
        Using frm As New frmAgregarPromocion
            frm.Show()
            Dim name = Find(Of TextBox)(frm, "DescriptionTextBox"), discount = Find(Of TextBox)(frm, "DiscountTextBox"), amount = Find(Of TextBox)(frm, "AmountTextBox")
            name.Text = ""
            ' An empty description is refused as a required field.
            Assert.Contains("requerido", Answering(True, Sub() [Call](frm, "ejecutarAccion")).Single())
            name.Text = "Verano"
            discount.Text = "10"
            amount.Text = "5"
            ' A discount and an amount together are refused. The message asks for one or the
            ' other.
            Assert.Contains("descuento o importe", Answering(True, Sub() [Call](frm, "ejecutarAccion")).Single())
            amount.Text = ""
            ' With the amount cleared, the save needs no dialog and stores Dto as 10.
            [Call](frm, "ejecutarAccion")
            Assert.Equal(10.0, CDbl(Scalar("SELECT Dto FROM Promociones WHERE Descripcion = 'Verano'")))
            ' The description is set again, so the next save is a duplicate of Verano and must be
            ' refused.
            name.Text = "Verano"
            Assert.Contains("ya existe", Answering(True, Sub() [Call](frm, "ejecutarAccion")).Single())
            Dim list = Find(Of ListView)(frm, "PromotionListView")
            ' After the refused duplicate, the list still holds Verano once.
            Assert.Equal({"Verano"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))

            list.Items(0).Selected = True
            Assert.Contains("¿Está seguro", Answering(True, Sub() [Call](frm, "eliminar")).Single())
            Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM Promociones"))
        End Using
    End Sub

    <Fact>
    Public Sub APromotionIsSavedStraightAfterOpeningAndTheSelectedOneIsEdited()
        Using frm As New frmAgregarPromocion
            frm.Show()
            Dim name = Find(Of TextBox)(frm, "DescriptionTextBox")
            name.Text = "Verano"
            Find(Of TextBox)(frm, "DiscountTextBox").Text = "10"
            ' The first save after opening must insert a new promotion, not edit one.
            [Call](frm, "ejecutarAccion")
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Promociones WHERE Descripcion = 'Verano'"))

            ' Selecting the saved promotion makes the next save rename it. The count of 1 shows no
            ' second row was added.
            Find(Of ListView)(frm, "PromotionListView").Items(0).Selected = True
            name.Text = "Otoño"
            [Call](frm, "ejecutarAccion")
            Assert.Equal("Otoño", Scalar("SELECT Descripcion FROM Promociones"))
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM Promociones"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyDataAndLogoAreSavedAndReadBack()
        ' Province 44 and town 7, which belongs to it, give the combos values they can select.
        Run("INSERT INTO Provincias (id, Descripcion) VALUES (44, 'Teruel');" & vbLf & "INSERT INTO Poblaciones (Id, Descripcion, Provincia) VALUES (7, 'Alcañiz', 44);")
        Using frm As New frmDatosEmpresa
            frm.Show()
            Find(Of TextBox)(frm, "NameTextBox").Text = "Muebles Pérez"
            Find(Of TextBox)(frm, "WebTextBox").Text = "www.example.com"
            ' The province is set before the town. The town combo is expected to accept value "7"
            ' once province 44 is selected.
            Find(Of ComboBox)(frm, "ProvinceComboBox").SelectedValue = "44"
            Find(Of ComboBox)(frm, "LocalityComboBox").SelectedValue = "7"
            ' A 3×2 bitmap acts as the logo. Its width is checked after reopening to show the
            ' image was stored and read back.
            Find(Of PictureBox)(frm, "CompanyPictureBox").Image = New Drawing.Bitmap(3, 2)
            Find(Of PictureBox)(frm, "RemoveImageBox").Visible = True
            ' grabar_registro(True) confirms the save with one message mentioning "guardado".
            Assert.Contains("guardado", Answering(True, Sub() [Call](frm, "grabar_registro", True)).Single())
        End Using
        Using frm As New frmDatosEmpresa
            frm.Show()
            Assert.Equal("Muebles Pérez", Find(Of TextBox)(frm, "NameTextBox").Text)
            Assert.Equal("www.example.com", Find(Of TextBox)(frm, "WebTextBox").Text)
            Assert.Equal("44", Find(Of ComboBox)(frm, "ProvinceComboBox").SelectedValue)
            Assert.Equal("7", Find(Of ComboBox)(frm, "LocalityComboBox").SelectedValue)
            Assert.Equal(3, Find(Of PictureBox)(frm, "CompanyPictureBox").Image.Width)
            ' The click handler is invoked directly, with the form as sender. Once confirmed, the
            ' logo column is set to NULL.
            Assert.Contains("eliminar el logo", Answering(True, Sub() [Call](frm, "PictureBox2_Click", frm, EventArgs.Empty)).Single())
            Assert.Equal(DBNull.Value, Scalar("SELECT Logo FROM Empresa"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyDataIsWrittenOnCloseOnlyWhenEdited()
        Run("INSERT INTO Empresa (Id, Nombre) VALUES (1, 'Acme');")
        ' The form opened with True and closed without edits must leave the row as it was. CIF
        ' stays NULL.
        Dim frm As New frmDatosEmpresa(True)
        frm.Show()
        frm.Close()
        Assert.Equal(DBNull.Value, Scalar("SELECT CIF FROM Empresa"))
        ' A form with the default constructor whose name field was edited writes that change on
        ' Close.
        frm = New frmDatosEmpresa
        frm.Show()
        Find(Of TextBox)(frm, "NameTextBox").Text = "Acme Hogar"
        frm.Close()
        Assert.Equal("Acme Hogar", Scalar("SELECT Nombre FROM Empresa"))
    End Sub

    <Fact>
    Public Sub UsersAreAddedRefusedTwiceAndRetired()
        Run("INSERT INTO TIPOS_USUARIOS (ID, DESCRIPCION) VALUES (1, 'ADMINISTRADOR');" & vbLf & "INSERT INTO USUARIOS (ID, DESCRIPCION, CLAVE, ID_TIPO_USUARIO) VALUES (1, 'admin', 'admin', 1);")
        Using frm As New frmUsuarios
            frm.Show()
            Dim list = Find(Of ListView)(frm, "UsersListView"), name = Find(Of TextBox)(frm, "NameTextBox"), password = Find(Of TextBox)(frm, "PasswordTextBox")
            Dim types = Find(Of ComboBox)(frm, "UserTypeComboBox")
            ' Puts the form in new-user mode before the fields are filled.
            [Call](frm, "fn_btnNuevoUsuario")
            name.Text = "ana"
            password.Text = "admin"
            types.SelectedValue = "1"
            ' A password that an existing user already has is refused.
            Assert.Contains("esa clave", Answering(True, Sub() [Call](frm, "fn_btnguardar")).Single())
            name.Text = "admin"
            ' A name already taken is refused as well.
            Assert.Contains("ese nombre", Answering(True, Sub() [Call](frm, "fn_btnguardar")).Single())
            name.Text = "ana"
            password.Text = "s3cret"
            [Call](frm, "fn_btnguardar")
            ' The new user is stored with its password and the selected type 1.
            Assert.Equal("s3cret", Scalar("SELECT CLAVE FROM USUARIOS WHERE DESCRIPCION = 'ana' AND ID_TIPO_USUARIO = 1"))

            Dim ana = list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "ana")
            ' The item's Tag holds the user's ID before the first '|'. A PRODUCTOS_COMERCIALES row
            ' with that ID makes the user in use.
            Run("INSERT INTO PRODUCTOS_COMERCIALES VALUES (" & ana.Tag.ToString.Split("|"c)(0) & ", 9);")
            ana.Selected = True
            ' While that row exists, deleting the user is refused.
            Assert.Contains("No se puede eliminar", Answering(True, Sub() [Call](frm, "fn_btneliminar")).Single())
            Run("DELETE FROM PRODUCTOS_COMERCIALES;")
            Assert.Contains("¿Estás seguro", Answering(True, Sub() [Call](frm, "fn_btneliminar")).Single())
            ' After confirmation the user is retired, not removed: the row stays with FECHA_BAJA
            ' set.
            Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM USUARIOS WHERE DESCRIPCION = 'ana' AND FECHA_BAJA IS NOT NULL"))
        End Using
    End Sub
End Class
