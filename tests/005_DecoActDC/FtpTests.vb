''' <summary>The catalogue descriptions and the update download: the FTP route through the FTP stand-in.</summary>
Public Class FtpTests
    ''' <summary>
    ''' The root folder serves as the FTP server's file tree; LORROLIO_FTP_ROOT points the
    ''' connection at it.
    ''' </summary>
    Private ReadOnly root As String = NewFolder()

    Public Sub New()
        Environment.SetEnvironmentVariable("LORROLIO_FTP_ROOT", root)
    End Sub

    <Fact>
    Public Sub CatalogueDescriptionsComeFromTheFtpServer()
        Directory.CreateDirectory(root & "catalogos")
        ' Entries end with "?" and join a code and a description with "|"; the description's first
        ' word, upper-cased, becomes manufacturer AB's name and its second word catalogue EF's
        ' name.
        File.WriteAllText(root & "catalogos/descripcion.txt", "AB_CD|Acme_Cocinas?AB_EF|Acme_Baños?")
        SetGlobal("gg_fichero_descripcion", "descripcion.txt")
        SetGlobal("gg_rutaTmpDecoAct", NewFolder())
        Assert.True(conexionFTP("servidor"))
        Assert.True(obtenerDescripcionFabricanteCatalogo("/catalogos", False))
        Assert.Equal("ACME", GetGlobal("gg_fabricantes")("AB"))
        Assert.Equal("BAÑOS", GetGlobal("gg_fabricantes_catalogos")("AB")("EF"))
        ' A folder with no description file gives False.
        Assert.False(obtenerDescripcionFabricanteCatalogo("/otra", False))
    End Sub

    <Fact>
    Public Sub FtpConnectionFailsWhenTheServerIsNotThere()
        ' A root folder that does not exist makes conexionFTP return False.
        Environment.SetEnvironmentVariable("LORROLIO_FTP_ROOT", root & "missing")
        Assert.False(conexionFTP("servidor"))
    End Sub

    <Fact>
    Public Sub ProgressDialogDownloadsTheUpdateAndCloses()
        Directory.CreateDirectory(root & "2.0.0")
        File.WriteAllText(root & "2.0.0/actualizar.exe", "exe")
        ' The archive's 100000 bytes equal the size passed to frmProgreso, and the downloaded
        ' file's length is compared with it below.
        File.WriteAllBytes(root & "2.0.0/actualizacion.zip", New Byte(99999) {})
        Dim destino As String = NewFolder()
        SetGlobal("gg_fichero_descargado", False)
        Assert.True(conexionFTP("servidor"))
        Using dialog As New frmProgreso(0, 100000, "/2.0.0", destino, "actualizacion.zip", "actualizar.exe")
            ' ShowDialog returns only once the dialog closes itself after the download, which is
            ' what lets the test go on.
            dialog.ShowDialog()
        End Using
        Assert.True(GetGlobal("gg_fichero_descargado"))
        Assert.Equal(100000L, New FileInfo(destino & "actualizacion.zip").Length)
        Assert.True(File.Exists(destino & "actualizar.exe"))
    End Sub
End Class
