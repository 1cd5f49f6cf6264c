Imports System.Diagnostics
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32

''' <summary>
''' The start's steps through the program's own code: Main with the registry key missing, and the
''' login window with a good and a wrong password on a database made from db/*.sql as start.sh makes it.
''' </summary>
<Collection("AppData")>
Public Class StartTests

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-start-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(_dir, "registry"))
        AppGlobals.AppData.gg_ficheroLog = Path.Combine(_dir, "LanneRix.log")
    End Sub

    ''' <summary>Runs the action while a timer closes every window that opens, and gives their type names.</summary>
    Private Shared Function ClosingWindows(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Using t As New Timer With {.Interval = 300}
            AddHandler t.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       seen.Add(f.GetType().Name)
                                       f.Close()
                                   Next
                               End Sub
            t.Start()
            action()
        End Using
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

        Assert.True(LogIn("admin", "admin"))
        Assert.Equal("admin", AppGlobals.AppData.gg_usuario_lannerix)
        Assert.Equal(1, AppGlobals.AppData.gg_id_tipo_usuario)
        Assert.False(LogIn("admin", "mala"))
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
