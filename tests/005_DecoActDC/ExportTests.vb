Imports Microsoft.Win32

''' <summary>The export of an updated catalogue to the Deco folders, and the start.</summary>
Public Class ExportTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own Deco folder and
    ''' catalogue path and no files carry over.
    ''' </summary>
    Private ReadOnly deco As String = NewFolder(), catalogue As String = NewFolder() & "ab_cd_2.dls"

    Public Sub New()
        SetGlobal("gg_rutaCatalogosDeco", deco)
        SetGlobal("gg_rutaCatalogos", NewFolder())
        ' The list of failed catalogues is shared static state that outlives a test, so it is
        ' emptied first; the null-conditional call skips it before the list exists.
        CType(GetGlobal("gg_catalogos_error_actualizacion"), ArrayList)?.Clear()
        ' The part's own OleDbConnection (the Jet stand-in compiled into it), as the program opens catalogues.
        Dim jet As Type = GetType(Actualizar).Assembly.GetType("System.Data.OleDb.OleDbConnection")
        ' The connection points at a catalogue file that may not exist yet: tests that need it
        ' create it with Make before Export, and the missing-catalogue test relies on its absence.
        SetGlobal("gg_cnCatalogo", Activator.CreateInstance(jet, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & catalogue))
    End Sub

    Private Sub Export()
        Using form As New frmDecoActDC()
            ' The form only hosts the private actualizarCatalogo, reached through Run; it is never
            ' shown.
            Run(form, "actualizarCatalogo", "ab", "cd", "ab_cd", "ab_cd", 1, 2, "AB CD")
        End Using
    End Sub

    <Fact>
    Public Sub UpdatedCatalogueIsExportedToTheDecoFoldersAndLeftUnactivated()
        ' The first two Configuracion values, FAB and CAT, become the folder path under the Deco
        ' folder and the next two name the image and document subfolders; the fifth blob comes
        ' back as logo.jpg and the eighth as parametros.ini.
        Make(catalogue, True, "INSERT INTO Configuracion VALUES ('FAB', 'CAT', 'Imagenes', 'Docs', x'01', x'02', x'03', x'04', x'05', x'06');" &
             "INSERT INTO Imagenes VALUES ('img1', x'FFD8'), ('img1', x'0000');" &
             "INSERT INTO Miniaturas VALUES ('m1', x'42'); INSERT INTO Documentos VALUES ('doc.pdf', x'25');" &
             "INSERT INTO Informacion VALUES ('cat.txt', 'hola'); INSERT INTO FicherosRecetas VALUES ('receta.txt', x'31');")
        Export()
        Dim ruta As String = deco & "FAB/CAT/"
        Assert.Equal({&HFF, &HD8}, File.ReadAllBytes(ruta & "Imagenes/img1.jpg").Select(Function(b) CInt(b)))
        Assert.Equal({&H42}, File.ReadAllBytes(ruta & "Miniaturas/m1.bmp").Select(Function(b) CInt(b)))
        Assert.True(File.Exists(ruta & "Docs/doc.pdf"))
        Assert.Equal("hola", File.ReadAllText(ruta & "info_cat.txt").Trim())
        ' The recipe file's single byte 0x31 reads back as the text "1".
        Assert.Equal("1", File.ReadAllText(ruta & "receta.txt"))
        Assert.Equal({1}, File.ReadAllBytes(ruta & "logo.jpg").Select(Function(b) CInt(b)))
        Assert.Equal({4}, File.ReadAllBytes(ruta & "parametros.ini").Select(Function(b) CInt(b)))
        ' No row supplies fin.wav, so the export writes it without any data from the catalogue.
        Assert.True(File.Exists(ruta & "Sonidos/fin.wav"))
        Assert.Empty(CType(GetGlobal("gg_catalogos_error_actualizacion"), ArrayList))
    End Sub

    <Fact>
    Public Sub RecipeWithoutAFileIsSkippedAndTheOthersAreWritten()
        Make(catalogue, True, "INSERT INTO Configuracion VALUES ('FAB', 'CAT', 'Imagenes', 'Docs', x'01', x'02', x'03', x'04', x'05', x'06');" &
             "INSERT INTO RecetasExportadas VALUES (1); INSERT INTO Recetas VALUES (1, 'R1', 'uno', 1, NULL), (2, 'R2', 'dos', 1, NULL);" &
             "INSERT INTO RecetasFicheros VALUES (1, 1, 'f1.doc', 'r1'); INSERT INTO RecetasPasos VALUES (1, 'p1', 0);")
        Export()
        ' Only recipe 1 has a file row; r1.txt must hold its file name, a RECETA tag and its step,
        ' each followed by a semicolon, and no failure is recorded.
        Assert.Contains("f1.doc;RECETA;p1;", File.ReadAllText(deco & "FAB/CAT/r1.txt"))
        Assert.Empty(CType(GetGlobal("gg_catalogos_error_actualizacion"), ArrayList))
    End Sub

    <Fact>
    Public Sub MissingCatalogueDatabaseIsReportedAsAFailedCatalogue()
        Export()
        ' With no catalogue file the export records ab_cd as failed and writes nothing into the
        ' Deco folder.
        Assert.Equal({"ab_cd"}, CType(GetGlobal("gg_catalogos_error_actualizacion"), ArrayList).Cast(Of String))
        Assert.Empty(Directory.GetFileSystemEntries(deco))
    End Sub

    <Fact>
    Public Sub StartOpensTheExportWindowAndWithAnArgumentTheUpdateWindow()
        ' What start.sh makes: the databases beside the program (here the test host's folder), the
        ' folders and the values in the registry.
        Dim databases As String() = {"decoactdc.mdb", "decoact_lng.mdb"}.Select(Function(f) Path.Combine(Application.StartupPath, f)).ToArray()
        ' The databases sit beside the test host and are shared by every run, so earlier copies
        ' are deleted first and again at the end; File.Delete does nothing when a file is missing.
        Array.ForEach(databases, AddressOf IO.File.Delete)
        Make(databases(0), False, Schema("decoactdc.sql"))
        Make(databases(1), False, Schema("idiomas.sql"))
        With Registry.LocalMachine.CreateSubKey("SOFTWARE\DecoActDC")
            .SetValue("RutaCatalogosDeco", NewFolder())
            .SetValue("Language", "es")
            ' CreateSubKey opens a key that already exists, so both Lotus calls write into one
            ' subkey.
            .CreateSubKey("Lotus").SetValue("RutaTmpDecoAct", NewFolder())
            .CreateSubKey("Lotus").SetValue("RutaPathDecoAct", NewFolder())
            .CreateSubKey("Sky").SetValue("RutaCatalogosSky", NewFolder())
        End With
        Dim log As String = NewLog(), seen As New List(Of String)
        ' The timer records and closes every visible form on each tick; it runs on this thread, so
        ' it can only act while Main's windows pump messages here.
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        ' The open forms are copied to a list first, because
                                        ' closing a form removes it from Application.OpenForms
                                        ' during the loop.
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If f.Visible Then seen.Add(f.GetType().Name) : f.Close()
                                        Next
                                    End Sub
            closer.Start()
            ' The export window's Load first shows the update window, which closes itself; the timer may
            ' see it before then.
            frmDecoActDC.Main(New String() {})
            Assert.Contains("frmExportarCatalogos", seen)
            seen.Clear()
            ' The update window runs its routes in Load, finds nothing to update and closes itself.
            frmDecoActDC.Main(New String() {"update"})
        End Using
        Array.ForEach(databases, AddressOf IO.File.Delete)
        ' seen was cleared between the runs, so this checks that only the update run leaves no
        ' window for the timer; the log line shows that its process did start.
        Assert.Empty(seen)
        Assert.Contains("Inicio del proceso. Actualizamos", ReadLog(log))
    End Sub
End Class
