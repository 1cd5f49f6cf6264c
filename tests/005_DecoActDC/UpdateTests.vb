Imports Microsoft.Win32

''' <summary>The update from a CD or server folder.</summary>
Public Class UpdateTests
    <Fact>
    Public Sub FolderUpdateCopiesMergesAndExportsTheVersionChain()
        ' Folders are joined to relative names by plain concatenation, so each path from NewFolder
        ' is used as if it ends in a separator.
        Dim server As String = NewFolder(), local As String = NewFolder(), deco As String = NewFolder()
        Directory.CreateDirectory(server & "catalogos")
        ' The server holds two versions of one catalogue. Version 1 carries the Configuracion row
        ' and image 'a', and version 2 carries image 'b'.
        Make(server & "catalogos/ab_cd_1.dls", True, "INSERT INTO Imagenes VALUES ('a', x'01');" &
             "INSERT INTO Configuracion VALUES ('FAB', 'CAT', 'Imagenes', 'Docs', x'01', x'02', x'03', x'04', x'05', x'06');")
        Make(server & "catalogos/ab_cd_2", False, "CREATE TABLE Imagenes (Codigo TEXT, Imagen BLOB); INSERT INTO Imagenes VALUES ('b', x'02');")
        SetGlobal("gg_carpetaCatalogosCD", "catalogos/")
        SetGlobal("gg_rutaCatalogos", local)
        SetGlobal("gg_rutaCatalogosDeco", deco)
        Using form As New frmDecoActDC()
            SetField(form, "ruta_catalogos_servidor", server)
            SetField(form, "catalogos_servidor", New ArrayList From {"ab_cd|0|2|100|ab_cd|0|AB CD"})
            Run(form, "actualizarCategoriasDEPURAR")
        End Using
        ' Only the last version remains in the local folder. It is named with the .dls extension
        ' even though the server copy of version 2 has none.
        Assert.Equal({"ab_cd_2.dls"}, Directory.GetFiles(local).Select(Function(f) Path.GetFileName(f)).ToArray())
        ' Codes from both versions end up in the single local file. The export path is then built
        ' from version 1's Configuracion values and version 2's code 'b'.
        Assert.Equal("a,b", Scalar(local & "ab_cd_2.dls", "SELECT group_concat(Codigo) FROM (SELECT Codigo FROM Imagenes ORDER BY Codigo)"))
        ' The merged catalogue is opened through the program's own connection string and exported.
        Assert.True(File.Exists(deco & "FAB/CAT/Imagenes/b.jpg"))
    End Sub

    <Fact>
    Public Sub FolderScanFindsNothingWithoutADecryptableAuthorisedList()
        Dim server As String = NewFolder(), local As String = NewFolder()
        Directory.CreateDirectory(server & "catalogos")
        File.WriteAllText(server & "catalogos/ab_cd_1.dls", "")
        SetGlobal("gg_carpetaCatalogosCD", "catalogos/")
        SetGlobal("gg_rutaCatalogos", local)
        Using form As New frmDecoActDC()
            SetField(form, "ruta_catalogos_servidor", server)
            ' With the registry key gone there is no authorised list, so the scan returns Nothing.
            Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\DecoActDC", False)
            Assert.Null(Run(form, "comprobarTamCatalogosDEPURAR"))
            ' A list written as plain text still gives Nothing, so the scan needs a list it can
            ' decrypt.
            Registry.LocalMachine.CreateSubKey("SOFTWARE\DecoActDC").SetValue("Catalogos", "AB_CD;")
            Assert.Null(Run(form, "comprobarTamCatalogosDEPURAR"))
        End Using
    End Sub
End Class
