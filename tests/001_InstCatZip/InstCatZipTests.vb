Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports InstCatZip

''' <summary>
''' The jobs of InstCatZip through its own forms. One class, so the forms' tests run one at a time.
''' </summary>
Public Class InstCatZipTests
    Private Shared ReadOnly Raiz As String = Path.Combine(Path.GetTempPath(), "instcatzip-tests-" & Process.GetCurrentProcess().Id)
    Private Shared ReadOnly Globales As Type = GetType(frmRutas).Assembly.GetType("Config.Globals")

    Private Shared Function G(nombre As String) As Object
        Return Globales.GetField(nombre).GetValue(Nothing)
    End Function

    Private Shared Function Ctl(f As Form, nombre As String) As Control
        Return f.Controls.Find(nombre, True)(0)
    End Function

    Private Shared ReadOnly Hilo As FieldInfo = GetType(frmExportacionCatalogo).GetField("thrdP", BindingFlags.NonPublic Or BindingFlags.Instance)

    ' Mono keeps the registry as files: a folder of this test's own, with the program's own key names.
    Private Shared Sub Registro(conClaves As Boolean)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Raiz, "registry"))
        Directory.CreateDirectory(Path.Combine(Raiz, "datos")) : Directory.CreateDirectory(Path.Combine(Raiz, "dls"))
        If Directory.Exists(Path.Combine(Raiz, "deco")) Then Directory.Delete(Path.Combine(Raiz, "deco"), True)
        For Each c In {({"1644473048", "1644472993", "datos"}), ({"1644473009", "1644473011", "deco"}), ({"1644472964", "1644472930", "dls"})}
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(c(0), False)
            If conClaves Then Microsoft.Win32.Registry.LocalMachine.CreateSubKey(c(0)).SetValue(c(1), Path.Combine(Raiz, c(2)))
        Next
    End Sub

    ' Runs accion, closing every message box it shows (until hecho is true); gives their captions.
    Private Shared Function Avisos(accion As Action, Optional hecho As Func(Of Boolean) = Nothing) As List(Of String)
        Dim vistos As New List(Of String)
        Using t As New System.Windows.Forms.Timer() With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each o In Application.OpenForms.Cast(Of Form)().ToList()
                                       If o.GetType().Assembly IsNot GetType(frmRutas).Assembly AndAlso o.Visible Then vistos.Add(o.Text) : o.Close()
                                   Next
                               End Sub
            t.Start()
            accion()
            While hecho IsNot Nothing AndAlso Not hecho()
                Application.DoEvents() : Thread.Sleep(20)
            End While
        End Using
        Application.DoEvents()
        Return vistos
    End Function

    <Fact>
    Public Sub Inicio_LeeElRegistroYExportaEnSuHilo()
        Registro(True)
        Dim f As New frmExportacionCatalogo()
        ' Load is raised without showing the form: under Mono a worker that hides the form while Show is still
        ' running deadlocks. No CD folder (dls_cd) lies beside the test host: nothing is copied and the code
        ' goes on to its end message.
        Dim cargar = GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim vistos = Avisos(Sub() cargar.Invoke(f, {EventArgs.Empty}), Function() Hilo.GetValue(f) IsNot Nothing AndAlso Not CType(Hilo.GetValue(f), Thread).IsAlive)
        Assert.Equal("0.0.0", Ctl(f, "lblversion").Text)
        Assert.StartsWith(Path.Combine(Raiz, "dls"), G("g_rutaCatalogosDls"))
        Assert.True(Directory.Exists(Path.Combine(Raiz, "deco")))
        Assert.Equal({"Exportación finalizada"}, vistos)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Inicio_SinClaveDeRegistro_AvisaYNoExporta()
        Registro(False)
        Dim f As New frmExportacionCatalogo()
        Assert.Single(Avisos(Sub() f.Show()))
        Assert.Null(Hilo.GetValue(f))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Cancelar_EsperaAlHilo_YReintentarSinCarpetaDelCdTermina()
        Registro(False)
        Dim f As New frmExportacionCatalogo()
        Avisos(Sub() f.Show())
        Dim trabajo As New Thread(Sub() Thread.Sleep(400))
        trabajo.Start()
        Hilo.SetValue(f, trabajo)
        CType(Ctl(f, "btnCancelar"), Button).PerformClick()
        Assert.False(f.IsDisposed)
        trabajo.Join()
        ' The rerun finds no CD folder beside the test host; the code's own failure handling ends the program.
        CType(Ctl(f, "btnReintentar"), Button).PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    ' Runs accion on a thread of its own: an Application.Exit of an earlier test leaves its quit pending on the
    ' test thread, which would end this test's first message boxes at once.
    Private Shared Sub EnHiloPropio(accion As Action)
        Dim fallo As Exception = Nothing
        Dim hilo As New Thread(Sub()
                                   Try
                                       accion()
                                   Catch ex As Exception
                                       fallo = ex
                                   End Try
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.Start() : hilo.Join()
        If fallo IsNot Nothing Then Throw New Exception(fallo.Message, fallo)
    End Sub

    <Fact>
    Public Sub Reintentar_UnFicheroDelCdSinDosGuionesBajos_NoEsCatalogo_YSeTerminaSinError()
        EnHiloPropio(AddressOf ReintentarConUnFicheroSinDosGuionesBajos)
    End Sub

    Private Shared Sub ReintentarConUnFicheroSinDosGuionesBajos()
        Registro(False)
        Dim f As New frmExportacionCatalogo()
        Avisos(Sub() f.Show())
        ' The CD folder lies beside the program's folder, here the test host's: one file under the code's own
        ' (hidden) pattern, whose name has no underscore, so it names no catalogue.
        Dim cd = Path.Combine(Directory.GetParent(Application.StartupPath).FullName, G("g_carpetaDlsCd"))
        Dim habia = Directory.Exists(cd)
        Directory.CreateDirectory(cd)
        File.WriteAllText(Path.Combine(cd, "1644473035"), "")
        Try
            ' No DLS folder: the free-space check (no WMI under Mono) fails into its own Catch and lets the copy go on.
            Globales.GetField("g_rutaCatalogosDls").SetValue(Nothing, "")
            Globales.GetField("g_mostrarError").SetValue(Nothing, True)
            Dim vistos = Avisos(Sub() CType(Ctl(f, "btnReintentar"), Button).PerformClick())
            ' The free-space check's own error (MsgBox), then the end message: the copy phase shows no error.
            Assert.Equal({"InstCatZip", "Exportación finalizada"}, vistos)
        Finally
            Globales.GetField("g_mostrarError").SetValue(Nothing, False)
            File.Delete(Path.Combine(cd, "1644473035"))
            If Not habia Then Directory.Delete(cd)
        End Try
    End Sub

    <Fact>
    Public Sub Temporizador_AvanzaLaBarra_SinPasarDelMaximo()
        Registro(False)
        Dim f As New frmExportacionCatalogo()
        Avisos(Sub() f.Show())
        Dim barra = CType(Ctl(f, "ProgressBar"), ProgressBar)
        barra.Maximum = 150
        Dim desdeOtroHilo As New Thread(Sub() f.timerEnable(Nothing, True))
        desdeOtroHilo.Start()
        Dim fin = Now.AddSeconds(2.5)
        While Now < fin
            Application.DoEvents() : Thread.Sleep(20)
        End While
        f.timerEnable(Nothing, False)
        Assert.Equal(100, barra.Value)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Descomprimir_DaLaPrimeraEntrada_ONadaSiNoEsZip()
        Dim ms As New MemoryStream()
        Using z As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(ms)
            z.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("Firma.FIR"))
            z.Write(New Byte() {1, 2, 3}, 0, 3)
        End Using
        Assert.Equal(New Byte() {1, 2, 3}, Exportar.descomprimir(ms.ToArray()))
        Assert.Null(Exportar.descomprimir(New Byte() {1, 2, 3}))
    End Sub

    <Fact>
    Public Sub Conexion_AbreElCatalogo_ONadaSiFalta_YLasCuentasOcultasDanCero()
        Directory.CreateDirectory(Path.Combine(Raiz, "dls", "ABC_123"))
        Globales.GetField("g_rutaDatosLanneRix").SetValue(Nothing, Raiz)
        Globales.GetField("g_rutaCatalogosDls").SetValue(Nothing, "dls\")
        Assert.Null(Exportar.Conexion("XYZ_999"))
        Assert.Equal(ConnectionState.Open, Exportar.Conexion("ABC_123").State)
        ' The counting queries are hidden literals: each fails, and the code reports it and counts 0.
        Dim contar = GetType(frmExportacionCatalogo).GetMethod("ComprimirCatalogos", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using f As New frmExportacionCatalogo()
            Assert.Equal(0L, contar.Invoke(f, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub Rutas_Aceptar_CompruebaCadaCarpetaEnOrden()
        Dim dls = Path.Combine(Raiz, "dls"), deco = Path.Combine(Raiz, "deco"), datos = Path.Combine(Raiz, "datos")
        For Each d In {dls, deco, datos} : Directory.CreateDirectory(d) : Next
        Globales.GetField("g_rutaCatalogosDls").SetValue(Nothing, Nothing)
        Dim f As New frmRutas()
        f.Show()
        Dim aceptar = Function(rutaDls As String, rutaDeco As String, rutaDatos As String)
                          Ctl(f, "txtRutaDls").Text = rutaDls : Ctl(f, "txtRutaExportacion").Text = rutaDeco : Ctl(f, "txtFicheroDsg").Text = rutaDatos
                          Return Avisos(Sub() CType(Ctl(f, "btnAceptar"), Button).PerformClick())
                      End Function
        Assert.Single(aceptar("  ", deco, datos))
        Assert.Null(G("g_rutaCatalogosDls"))
        Assert.Single(aceptar(dls & "-no", deco, datos))
        Assert.Equal(dls & "-no\", G("g_rutaCatalogosDls"))
        Assert.Single(aceptar(dls, deco & "\", ""))
        Assert.Equal(deco & "\", G("g_rutaCatalogosDeco"))
        Assert.False(f.IsDisposed)
        Assert.Empty(aceptar(dls, deco, datos))
        Assert.Equal(datos & "\", G("g_rutaDatosLanneRix"))
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Rutas_Cancelar_CierraSinGuardar()
        Globales.GetField("g_rutaCatalogosDls").SetValue(Nothing, Nothing)
        Dim f As New frmRutas()
        f.Show()
        Ctl(f, "txtRutaDls").Text = Raiz
        CType(Ctl(f, "btnCancelar"), Button).PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Null(G("g_rutaCatalogosDls"))
    End Sub
End Class
