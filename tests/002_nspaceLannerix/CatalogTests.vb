Imports System.Windows.Forms
Imports nspaceLannerix
Imports AppGlobals

''' <summary>
''' The catalogue screens' jobs (issue 10) through the screens' own code. A screen not yet in the
''' build is reached by name, so this file compiles with the program as it stands.
''' </summary>
<Collection("AppData")>
Public Class CatalogTests
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-catalog-" & Guid.NewGuid().ToString("N")) & "/"

    Public Sub New()
        Directory.CreateDirectory(_dir)
        AppData.gg_ficheroLog = _dir & "LanneRix.log"
        AppData.gg_dsIdiomas = New DataSet ' as the start leaves it with no translations
    End Sub

    ''' <summary>The main database, made from the shipped schema through the Jet stand-in.</summary>
    Private Sub OpenMainDatabase()
        File.WriteAllBytes(_dir & "LanneRix.mdb", {}) ' an empty file is an empty SQLite database
        AppData.gg_cnLanneRix = Activator.CreateInstance(GetType(AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _dir & "LanneRix.mdb")
        AppData.gg_cnLanneRix.Open()
        Dim db = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(db, "002_nspaceLannerix", "db"))
            db = Path.GetDirectoryName(db.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        For Each script In Directory.GetFiles(Path.Combine(db, "002_nspaceLannerix", "db"), "*.sql")
            If {"ejemplo.sql", "catalogo.sql", "idiomas.sql"}.Contains(Path.GetFileName(script)) Then Continue For
            For Each statement In File.ReadAllText(script).Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim text = String.Join(vbLf, statement.Split({vbLf}, StringSplitOptions.None).Where(Function(l) Not l.TrimStart().StartsWith("--")))
                If text.Trim().Length = 0 Then Continue For
                Dim command = AppData.gg_cnLanneRix.CreateCommand()
                command.CommandText = text
                command.ExecuteNonQuery()
            Next
        Next
    End Sub

    Private Shared Function Screen(name As String, ParamArray args() As Object) As Form
        Return CType(Activator.CreateInstance(GetType(AppData).Assembly.GetType("nspaceLannerix." & name, True), args), Form)
    End Function

    Private Shared Function Find(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub TariffKeyScreenKeepsAcceptOffForAWrongKey()
        Using f = Screen("frmClaveTarifasPrograma", "PRUEBA", "Deco-Act")
            f.Show()
            For Each box In {"txtCaja1", "txtCaja2", "txtCaja3", "txtCaja4"}
                Find(Of TextBox)(f, box).Text = "ABCDE" ' each change runs the screen's key check
            Next
            Assert.False(Find(Of Button)(f, "btnAceptar").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CatalogueDownloadsFromTheFtpServerAndIsNotDecrypted()
        Dim server = _dir & "ftp/"
        Directory.CreateDirectory(server & "catalogos")
        File.WriteAllBytes(server & "catalogos/PRUEBA.zip", New Byte(4999) {})
        File.WriteAllText(server & "catalogos/PRUEBA.exe", "exe")
        Environment.SetEnvironmentVariable("LORROLIO_FTP_ROOT", server)
        Assert.True(AppData.ConectarFtp("servidor", "usuario", "clave", False, 0, 0, 0, 0))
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
        AppData.gg_fichero_descargado = True
        Using f As New frmProgresoDescarga(0, 5000, "/catalogos", _dir, "FALTA.zip", "FALTA.exe")
            f.ShowDialog()
        End Using
        Assert.False(AppData.gg_fichero_descargado)
        Assert.False(File.Exists(_dir & "FALTA.zip"))
    End Sub

    <Fact>
    Public Sub ManufacturerDataShowsTheListedManufacturer()
        OpenMainDatabase()
        Using f = Screen("frmDatosFabricantes")
            f.Show()
            Dim list = Find(Of ListView)(f, "lstFabricantes")
            Assert.Equal("PRUEBA", list.Items(0).Text)
            Assert.True(list.Items(0).Selected)
            Assert.Equal("Muebles Prueba", Find(Of TextBox)(f, "txtNombre").Text)
        End Using
    End Sub
End Class
