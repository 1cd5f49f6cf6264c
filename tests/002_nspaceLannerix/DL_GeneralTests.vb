Imports Microsoft.Win32

''' <summary>
''' DL_General's rules the start rests on: the log file and the LanneRix registry keys (Mono keeps
''' the registry as files under MONO_REGISTRY_PATH, set here before the first registry access).
''' </summary>
Public Class DL_GeneralTests

    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "lannerix-tests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(_dir, "registry"))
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
    Public Sub RegistryKeysPresentFillTheInstallDataTempAndCatalogueFolders()
        Dim install = Directory.CreateDirectory(Path.Combine(_dir, "install")).FullName
        Dim data = Directory.CreateDirectory(Path.Combine(_dir, "data")).FullName
        Dim tmp = Directory.CreateDirectory(Path.Combine(_dir, "tmp")).FullName
        Using key = Registry.LocalMachine.CreateSubKey("Software\LorraTro\LanneRix")
            key.SetValue("installdir", install)
            key.SetValue(CStr(1000), data)
            key.SetValue(CStr(1025), tmp)
        End Using
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\LorraTro\LanneRix\Catalogos")
            key.SetValue(CStr(1004), Path.Combine(_dir, "catalogos"))
        End Using

        Assert.True(DataLayer.DL_General.getDatosClavesRegLanneRix())
        Assert.StartsWith(install, AppGlobals.AppData.gg_rutaLannerix)
        Assert.StartsWith(data, AppGlobals.AppData.gg_rutaDatosLannerix)
        Assert.StartsWith(tmp, AppGlobals.AppData.gg_rutaTmpLanneRix)
        Assert.StartsWith(Path.Combine(_dir, "catalogos"), AppGlobals.AppData.gg_rutaCatalogosLanneRix)
    End Sub

End Class
