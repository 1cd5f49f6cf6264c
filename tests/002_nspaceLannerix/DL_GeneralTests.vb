Imports Microsoft.Win32

' The program keeps its state in shared fields (AppGlobals.AppData) and the registry: tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' DL_General's rules the start rests on: the log file and the LanneRix registry keys (Mono keeps
''' the registry as files under MONO_REGISTRY_PATH, set here before the first registry access).
''' A failed check shows the program's message window; a timer closes it, as the user would.
''' </summary>
<Collection("AppData")>
Public Class DL_GeneralTests
    Implements IDisposable

    Private Shared ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-tests-" & Guid.NewGuid().ToString("N"))
    Private Const LanneRixKey As String = "Software\LorraTro\LanneRix"
    Private _shown As Integer

    Shared Sub New()
        Directory.CreateDirectory(_dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(_dir, "registry"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.DeleteSubKeyTree(LanneRixKey, False)
    End Sub

    Private Function WithMessagesClosed(ByVal job As Func(Of Boolean)) As Boolean
        Using closer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each shown In Windows.Forms.Application.OpenForms.OfType(Of nspaceLannerix.Mensaje)().ToList()
                                            _shown += 1
                                            shown.Close()
                                        Next
                                    End Sub
            closer.Start()
            Return job()
        End Using
    End Function

    Private Shared Sub WriteLanneRixKey(ByVal installdir As String)
        Registry.LocalMachine.DeleteSubKeyTree(LanneRixKey, False)
        Using key = Registry.LocalMachine.CreateSubKey(LanneRixKey)
            key.SetValue("installdir", installdir)
        End Using
    End Sub

    Private Shared Sub WriteFolderKeys(ByVal installdir As String, ByVal data As String, ByVal tmp As String, ByVal catalogues As String)
        WriteLanneRixKey(installdir)
        Using key = Registry.LocalMachine.CreateSubKey(LanneRixKey)
            key.SetValue(CStr(1000), data)
            key.SetValue(CStr(1025), tmp)
        End Using
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\LorraTro\LanneRix\Catalogos")
            key.SetValue(CStr(1004), catalogues)
        End Using
    End Sub

    <Fact>
    Public Sub LogLinesAreAppendedToTheFileTheStoreNamesAndAFailureIsSwallowed()
        ' Set under one name of the store, written through DL_General, which reads the other.
        AppGlobals.SharedState.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
        DataLayer.DL_General.escribirFicheroLog("uno")
        DataLayer.DL_General.escribirFicheroLog("dos")
        Dim lines = File.ReadAllLines(AppGlobals.AppData.gg_ficheroLog)
        Assert.Equal(2, lines.Length)
        Assert.EndsWith(" - uno", lines(0))
        Assert.EndsWith(" - dos", lines(1))

        AppGlobals.AppData.gg_ficheroLog = _dir ' a folder: the writer throws, the Catch keeps it quiet
        DataLayer.DL_General.escribirFicheroLog("tres")
    End Sub

    <Fact>
    Public Sub EmptyInstallFolderShowsAMessageAndStopsTheStart()
        WriteLanneRixKey("")

        Assert.False(WithMessagesClosed(AddressOf DataLayer.DL_General.getDatosClavesRegLanneRix))
        Assert.Equal(1, _shown)
        Assert.Equal("", AppGlobals.AppData.gg_rutaLannerix)
    End Sub

    <Fact>
    Public Sub PresentKeysFillTheInstallDataTempAndCatalogueFolders()
        Dim install = Directory.CreateDirectory(Path.Combine(_dir, "install")).FullName
        Dim data = Directory.CreateDirectory(Path.Combine(_dir, "data")).FullName
        Dim tmp = Directory.CreateDirectory(Path.Combine(_dir, "tmp")).FullName
        WriteFolderKeys(install, data, tmp, Path.Combine(_dir, "catalogos"))

        ' The folder checks after these reads compare against hidden text and stop the start there.
        WithMessagesClosed(AddressOf DataLayer.DL_General.getDatosClavesRegLanneRix)
        Assert.StartsWith(install, AppGlobals.AppData.gg_rutaLannerix)
        Assert.StartsWith(data, AppGlobals.AppData.gg_rutaDatosLannerix)
        Assert.StartsWith(tmp, AppGlobals.AppData.gg_rutaTmpLanneRix)
        Assert.StartsWith(Path.Combine(_dir, "catalogos"), AppGlobals.AppData.gg_rutaCatalogosLanneRix)
    End Sub

    <Fact>
    Public Sub AMissingCatalogueFolderShowsAMessageAndStopsTheStart()
        ' As start.sh lays it out: the install folder holds the suffix folder the program appends.
        Dim install = Directory.CreateDirectory(Path.Combine(_dir, "install")).FullName
        Directory.CreateDirectory(Path.Combine(install, CStr(1005)))
        WriteFolderKeys(install & "/", install, install, Path.Combine(_dir, "no-catalogos"))

        Assert.False(WithMessagesClosed(AddressOf DataLayer.DL_General.getDatosClavesRegLanneRix))
        Assert.Equal(1, _shown)
    End Sub

    <Fact>
    Public Sub ARecordHeldByOneUserIsReportedToAnotherUntilLetGo()
        ' The program's database through its own (stand-in) OleDbConnection, with the shipped lock table.
        Dim db = Path.Combine(_dir, "locks.mdb")
        File.WriteAllBytes(db, {})
        AppGlobals.AppData.gg_cnLanneRix = Activator.CreateInstance(GetType(AppGlobals.AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db)
        AppGlobals.AppData.gg_cnLanneRix.Open()
        Dim schema = AppContext.BaseDirectory
        Do Until File.Exists(Path.Combine(schema, "002_nspaceLannerix", "db", "datalayer.sql"))
            schema = Path.GetDirectoryName(schema.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim create = AppGlobals.AppData.gg_cnLanneRix.CreateCommand()
        create.CommandText = File.ReadAllLines(Path.Combine(schema, "002_nspaceLannerix", "db", "datalayer.sql")).First(Function(l) l.Contains("bloqueos"))
        create.ExecuteNonQuery()

        AppGlobals.AppData.gg_usuario_lannerix = "ana"
        Assert.Equal("", DataLayer.DL_General.registroBloqueado(7, "Presupuesto"))
        AppGlobals.AppData.gg_usuario_lannerix = "luis"
        Assert.Equal("ana", DataLayer.DL_General.registroBloqueado(7, "Presupuesto"))
        Assert.Equal("", DataLayer.DL_General.registroBloqueado(8, "Presupuesto"))

        AppGlobals.AppData.gg_usuario_lannerix = "ana"
        DataLayer.DL_General.desbloquearRegistro("Presupuesto")
        AppGlobals.AppData.gg_usuario_lannerix = "luis"
        Assert.Equal("", DataLayer.DL_General.registroBloqueado(7, "Presupuesto"))
        AppGlobals.AppData.gg_cnLanneRix.Close()
    End Sub

    Private Shared Function NewDatabase(ByVal name As String, ParamArray sql() As String) As Object
        ' The program's own (stand-in) OleDbConnection over an empty SQLite file.
        Dim file = Path.Combine(_dir, name)
        IO.File.WriteAllBytes(file, {})
        Dim cn = Activator.CreateInstance(GetType(AppGlobals.AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        cn.Open()
        For Each statement In sql
            Dim command = cn.CreateCommand()
            command.CommandText = statement
            command.ExecuteNonQuery()
        Next
        Return cn
    End Function

    <Fact>
    Public Sub TheStartUpgradeAddsMissingColumnsOnceAndLeavesThemQuietAfter()
        ' The upgrade writes its steps and failures to its own file in the temporary folder.
        Dim tmp = Directory.CreateDirectory(Path.Combine(_dir, "upgrade")).FullName
        AppGlobals.AppData.gg_rutaTmpLanneRix = tmp
        AppGlobals.AppData.gg_bbbdd_actualizada = "bbdd.log"
        AppGlobals.AppData.gg_ficheroLog = Path.Combine(tmp, "LanneRix.log")
        Dim cn = NewDatabase("upgrade.mdb",
                             "CREATE TABLE DECODORES (""IDEC-REF"" TEXT, ""IM-SERIE"" TEXT)",
                             "CREATE TABLE GRUPO_QUITAR_ESPACIO (id INTEGER)",
                             "CREATE TABLE TLF_TIEMPO (id INTEGER)")
        AppGlobals.AppData.gg_cnLanneRix = cn
        Dim upgrade = Function() WithMessagesClosed(Function() DataLayer.DL_ComprobarBBDD_pre.comprobarBBDDlannerix(cn))

        upgrade()
        Assert.True(DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(cn, "DECODORES", "TX_COM_SAT"))
        Assert.True(DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(cn, "TLF_TIEMPO", "NUM_TLF_FILT_CHAR"))

        ' A later upgrade (its file gone) finds both columns there and adds neither again.
        File.Delete(Path.Combine(tmp, "bbdd.log"))
        upgrade()
        Dim steps = File.ReadAllText(Path.Combine(tmp, "bbdd.log"))
        Assert.DoesNotContain("DECODORES.TX_COM_SAT", steps)
        Assert.DoesNotContain("IDECREF", steps) ' the TLF_TIEMPO step logs its failures under this name
        cn.Close()
    End Sub

    <Fact>
    Public Sub AManufacturerIsComparedWithItsOwnCatalogueDate()
        AppGlobals.AppData.gg_ficheroLog = Path.Combine(_dir, "fabricante.log")
        File.Delete(AppGlobals.AppData.gg_ficheroLog)
        AppGlobals.AppData.gg_cnLanneRix = NewDatabase("fabricante.mdb",
                                                       "CREATE TABLE Prog_Odb_Catalogos (Cod_Programa TEXT, Fecha_Act TEXT)",
                                                       "INSERT INTO Prog_Odb_Catalogos VALUES ('PRUEBA', '2025-06-01')")
        ' The catalogue also lists another manufacturer, first and newer; it holds no text tables.
        AppGlobals.AppData.gg_cnCatalogo = NewDatabase("fabricante_cat.mdb",
                                                       "CREATE TABLE Fabricantes (Rut TEXT, Nombre_Carp TEXT, Fecha_Insertado TEXT)",
                                                       "INSERT INTO Fabricantes VALUES ('OTRO', 'otro', '2030-01-01')",
                                                       "INSERT INTO Fabricantes VALUES ('PRUEBA', 'prueba', '2024-01-01')")

        ' PRUEBA's catalogue is older than its last update: nothing is read or written, no error.
        DataLayer.DL_General.actualizarDatosFabricante("PRUEBA_1_2024", "PRUEBA")
        Assert.False(File.Exists(AppGlobals.AppData.gg_ficheroLog))
        AppGlobals.AppData.gg_cnCatalogo.Close()
        AppGlobals.AppData.gg_cnLanneRix.Close()
    End Sub

    <Fact>
    Public Sub ADesignFileIsReadThroughACopyInTheProgramsTemporaryFolder()
        ' A design table made through the dBase stand-in, holding one folder path without its closing backslash.
        Dim folder = Directory.CreateDirectory(Path.Combine(_dir, "diseno")).FullName
        Dim cn = Activator.CreateInstance(GetType(AppGlobals.AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=dBASE IV;Data Source=" & folder)
        cn.Open()
        For Each statement In {"CREATE TABLE plano (XLUGNA VARCHAR(60), LUGNA VARCHAR(60))", "INSERT INTO plano (XLUGNA) VALUES ('c:\obra')"}
            Dim command = cn.CreateCommand()
            command.CommandText = statement
            command.ExecuteNonQuery()
        Next
        cn.Close()
        AppGlobals.AppData.gg_ficheroLog = Path.Combine(_dir, "dbf.log")
        AppGlobals.AppData.gg_archivoDBF = Path.Combine(folder, "plano.dbf")

        Dim ds = CType(GetType(DataLayer.DL_General).GetMethod("LoadDbfDataSet", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing), DataSet)
        Assert.NotNull(ds)
        Assert.Equal("C:\OBRA\", ds.Tables(0).Rows(0)("LUGNA"))
    End Sub

End Class
