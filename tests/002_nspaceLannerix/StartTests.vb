Imports System.Diagnostics
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' The start's steps through the program's own code: Main with the registry key missing; the login window
''' with a good and a wrong password (then the quote list) on a database made from db/*.sql as start.sh makes it; Main with a
''' design (.dbf) argument, through every step up to the login check; the quote window on that design.
''' </summary>
<Collection("AppData")>
Public Class StartTests

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-start-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(_dir, "registry"))
        AppGlobals.AppData.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
    End Sub

    ''' <summary>Runs the action on a thread of its own while a timer there closes the newest open window
    ''' each time it ticks, and gives their type names. Fails, instead of hanging, when the action has not
    ''' ended within a minute.</summary>
    Private Shared Function ClosingWindows(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim thrown As Exception = Nothing
        Dim worker As New Thread(Sub()
                                     Try
                                         Using t As New Windows.Forms.Timer With {.Interval = 300}
                                             AddHandler t.Tick, Sub()
                                                                    Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault()
                                                                    If f Is Nothing Then Return
                                                                    SyncLock seen
                                                                        seen.Add(f.GetType().Name)
                                                                    End SyncLock
                                                                    f.Close()
                                                                End Sub
                                             t.Start()
                                             action()
                                         End Using
                                     Catch ex As Exception
                                         thrown = ex
                                     End Try
                                 End Sub) With {.IsBackground = True}
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        Assert.True(worker.Join(TimeSpan.FromMinutes(1)), "still running after a minute; windows: " & String.Join(", ", seen))
        If thrown IsNot Nothing Then Throw New Exception("the action threw", thrown)
        Return seen
    End Function

    <Fact>
    Public Sub WithoutTheRegistryKeyMainShowsAMessageAndOpensNothing()
        Registry.LocalMachine.DeleteSubKeyTree("Software\LorraTro", False)
        AppGlobals.AppData.gg_login_ok = False
        Dim main As MethodInfo = GetType(nspaceLannerix.frmLogin).Assembly.GetType("nspaceLannerix.Lannerix.Lannerix").GetMethod("Main")

        Dim seen = ClosingWindows(Sub() main.Invoke(Nothing, New Object() {New String() {}}))

        Assert.Equal(New String() {"Mensaje"}, seen.Distinct().ToArray())
        Assert.False(AppGlobals.AppData.gg_login_ok)
    End Sub

    <Fact>
    Public Sub TheLoginAcceptsAUserOfUsuariosAndRefusesAWrongPassword()
        StartUpToTheLogin()

        Assert.True(LogIn("admin", "admin"))
        Assert.Equal("admin", AppGlobals.AppData.gg_usuario_lannerix)
        Assert.Equal(1, AppGlobals.AppData.gg_id_tipo_usuario)
        ' Main goes on to the quote list (whose query is hidden text, so it lists nothing).
        Assert.Contains("frmListadoPresupuestos", ClosingWindows(Sub() Application.Run(New nspaceLannerix.frmListadoPresupuestos())))
        Assert.False(LogIn("admin", "mala"))
    End Sub

    <Fact>
    Public Sub MainWithADesignArgumentTakesEveryStepUpToTheHiddenLoginQuery()
        StartUpToTheLogin() ' the databases where Main will open them
        Dim deco = Directory.CreateDirectory(Path.Combine(_dir, "deco")).FullName & "/"
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\LorraTro\LanneRix\Catalogos")
            key.SetValue(CStr(1037), deco) ' DECO's user and work folders, as start.sh writes them
            key.SetValue(CStr(1038), deco)
        End Using
        AppGlobals.AppData.gg_login_ok = False
        AppGlobals.AppData.gg_rutaArcWorkDeco = Nothing
        Dim main As MethodInfo = GetType(nspaceLannerix.frmLogin).Assembly.GetType("nspaceLannerix.Lannerix.Lannerix").GetMethod("Main")

        Dim seen = ClosingWindows(Sub() main.Invoke(Nothing, New Object() {New String() {MakeDesign()}}))

        ' Only the language texts' message (their column name is hidden); the DECO keys were read last;
        ' mostrarFrmLogin's hidden count query fails into its Catch, so no login and no quote window.
        Assert.Equal(New String() {"Mensaje"}, seen.ToArray())
        Assert.StartsWith(deco, AppGlobals.AppData.gg_rutaArcWorkDeco)
        Assert.False(AppGlobals.AppData.gg_login_ok)
        Assert.Contains("at nspaceLannerix.Lannerix.Lannerix.mostrarFrmLogin", File.ReadAllText(AppGlobals.AppData.gg_ficheroLog))
    End Sub

    <Fact>
    Public Sub TheUpgradeGivesEachCatalogueTheDateOfItsOwnTable()
        OpenMainDatabase(Path.Combine(_dir, "upgrade.mdb"))
        Run("CREATE TABLE TCatalogos (Tarifa TEXT, Catalogo TEXT, FechaUltActualizacion TEXT);" & vbLf &
            "INSERT INTO TCatalogos VALUES ('ART', '1', NULL);" & vbLf & "INSERT INTO TCatalogos VALUES ('ART', '2', NULL);" & vbLf &
            "CREATE TABLE ART_1 (FechaActualizacion TEXT);" & vbLf & "INSERT INTO ART_1 VALUES ('2020-01-01');" & vbLf &
            "CREATE TABLE ART_2 (FechaActualizacion TEXT);" & vbLf & "INSERT INTO ART_2 VALUES ('2021-06-30');" & vbLf)

        DataLayer.DL_ComprobarBBDD_pre.comprobarCatalogosTarifas()

        ' Each catalogue's table holds one row: its date goes to that catalogue's row only.
        Assert.Equal("2020-01-01", Scalar("SELECT FechaUltActualizacion FROM TCatalogos WHERE Catalogo = '1'"))
        Assert.Equal("2021-06-30", Scalar("SELECT FechaUltActualizacion FROM TCatalogos WHERE Catalogo = '2'"))
    End Sub

    <Fact>
    Public Sub TheUpgradeRebuildsTCatalogosWithoutCatalogoFromTheKeptCopy()
        OpenMainDatabase(Path.Combine(_dir, "rebuild.mdb"))
        Run("CREATE TABLE ART_COR_BONIF_1_1 (ID INTEGER PRIMARY KEY);" & vbLf & "CREATE TABLE TCatalogos (Tarifa TEXT);" & vbLf &
            "CREATE TABLE NO_BORRAR_Catalogos (Tarifa TEXT, Catalogo TEXT);" & vbLf &
            "INSERT INTO NO_BORRAR_Catalogos VALUES ('ART', '1');" & vbLf & "INSERT INTO NO_BORRAR_Catalogos VALUES ('ART', '2');" & vbLf)

        GetType(DataLayer.DL_ComprobarBBDD_pre).GetMethod("CreateOrRebuildTables", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, {AppGlobals.AppData.gg_cnLanneRix})

        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM TCatalogos WHERE Tarifa = 'ART' AND Catalogo IN ('1', '2')"))
    End Sub

    <Fact>
    Public Sub TheQuoteWindowOnADesignStopsBuildingAtItsHiddenImageListKey()
        Dim design = MakeDesign()
        AppGlobals.AppData.gg_archivoDBF = Nothing

        ' Its designer reads the image list and the icon under hidden resource names: the list stays
        ' empty and naming its first image throws, which Main's Catch logs.
        Assert.Throws(Of IndexOutOfRangeException)(Function() New nspaceLannerix.Lannerix.Lannerix(design))
        Assert.Null(AppGlobals.AppData.gg_archivoDBF)
    End Sub

    ''' <summary>A small design (.dbf) made through the program's dBase provider: one line of catalogue PRUEBA.</summary>
    Private Function MakeDesign() As String
        Dim folder = Directory.CreateDirectory(Path.Combine(_dir, "diseno")).FullName
        Using cn = DirectCast(Activator.CreateInstance(GetType(AppGlobals.AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"),
                                                       "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & folder & ";Extended Properties=dBase IV"), Data.Common.DbConnection)
            cn.Open()
            For Each statement In {"CREATE TABLE SALON01 (CATALOGO VARCHAR(20), REF VARCHAR(20), DES VARCHAR(50), CANTIDAD DOUBLE)",
                             "INSERT INTO SALON01 VALUES ('PRUEBA', 'M1', 'Mesa', 2)"}
                Using c = cn.CreateCommand()
                    c.CommandText = statement
                    c.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return Path.Combine(folder, "SALON01.dbf")
    End Function

    ''' <summary>The start's steps up to the login as Main takes them, on databases made as start.sh makes them.</summary>
    Private Sub StartUpToTheLogin()
        Dim install = Directory.CreateDirectory(Path.Combine(_dir, "programa")).FullName & "/"
        Directory.CreateDirectory(install & "1005") ' the install folder as the program reads it back (start.sh makes it too)
        Using key = Registry.LocalMachine.CreateSubKey("Software\LorraTro\LanneRix")
            key.SetValue("installdir", install)
            key.SetValue(CStr(1000), Directory.CreateDirectory(Path.Combine(_dir, "datos")).FullName & "/")
            key.SetValue(CStr(1025), Directory.CreateDirectory(Path.Combine(_dir, "tmp")).FullName & "/")
        End Using
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\LorraTro\LanneRix\Catalogos")
            key.SetValue(CStr(1004), Directory.CreateDirectory(Path.Combine(_dir, "catalogos")).FullName & "/")
        End Using
        Dim read As Boolean
        Assert.Empty(ClosingWindows(Sub() read = DataLayer.DL_General.getDatosClavesRegLanneRix()))
        Assert.True(read)
        Assert.True(DataLayer.DL_General.conexionLanneRix())
        MakeDatabase(AppGlobals.AppData.gg_cnLanneRix.DataSource, Nothing)
        Assert.True(DataLayer.DL_General.conexionIdiomas())
        MakeDatabase(AppGlobals.AppData.gg_cnIdiomas.DataSource, "idiomas.sql")
        ClosingWindows(Sub() DataLayer.DL_General.cargarTextosIdioma()) ' as Main does before any form is built
    End Sub

    ''' <summary>Types the user and password into frmLogin and presses its OK button; gives gg_login_ok.</summary>
    Private Shared Function LogIn(ByVal usuario As String, ByVal clave As String) As Boolean
        Using f As New nspaceLannerix.frmLogin()
            f.Show()
            Control(f, "txtUsuario").Text = usuario
            Control(f, "txtClave").Text = clave
            DirectCast(Control(f, "btnAceptar"), Button).PerformClick()
            Application.DoEvents()
            Return AppGlobals.AppData.gg_login_ok
        End Using
    End Function

    Private Shared Function Control(ByVal f As Form, ByVal name As String) As Control
        Return DirectCast(f.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f), Control)
    End Function

    ''' <summary>Creates the SQLite file from the shipped SQL with sqlite3, as start.sh does (Nothing: the main database).</summary>
    Private Shared Sub MakeDatabase(ByVal file As String, ByVal ParamArray sqlFiles() As String)
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(dir.FullName, "002_nspaceLannerix", "db"))
            dir = dir.Parent
        Loop
        If sqlFiles Is Nothing Then
            Dim own = {"lannerix.sql", "idiomas.sql", "catalogo.sql", "ejemplo.sql"}
            sqlFiles = Directory.GetFiles(Path.Combine(dir.FullName, "002_nspaceLannerix", "db"), "*.sql").Select(Function(f) Path.GetFileName(f)).
                Where(Function(f) Not own.Contains(f)).OrderBy(Function(f) f, StringComparer.Ordinal).Concat({"lannerix.sql", "ejemplo.sql"}).ToArray()
        End If
        For Each script In sqlFiles
            Dim p = Process.Start(New ProcessStartInfo("sqlite3", """" & file & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
            p.StandardInput.Write(IO.File.ReadAllText(Path.Combine(dir.FullName, "002_nspaceLannerix", "db", script)))
            p.StandardInput.Close()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        Next
    End Sub

End Class
