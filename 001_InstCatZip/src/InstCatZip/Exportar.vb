' Helpers for a catalog component: they report the component's own file version, open a Jet OLE DB
' connection to a dBase IV catalog folder and keep it in the shared Globals connection, unzip the
' first entry of an in-memory zip, busy-wait for some seconds, and trim the process working set.
' Most failures are caught and either shown through msg, when the global error flag is set, or
' turned into a default return value.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Diagnostics
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports Config
Namespace InstCatZip
Public Class Exportar
    Public Shared Function versionInstCatZip() As String
        Dim version As String = "0.0.0"

        Try
            Dim fVersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.StartupPath & "\InstCatZip.dll")
            version = fVersionInfo.FileVersion

            Dim v() As String = version.Split("."c)
            If v.Length >= 3 Then
                version = v(0) & "." & v(1) & "." & v(2)
            End If

            Return version
        Catch ex As Exception
            Return "0.0.0"
        End Try
    End Function

    Public Shared Function Conexion(ByVal catalogo) As OleDbConnection
        Try
            ' The data source is a folder built from the data root, the catalog subpath and the
            ' argument, and each call replaces the shared Globals connection.
            Globals.g_cnCatalogo = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Globals.g_rutaDatosLanneRix & "\" & Globals.g_rutaCatalogosDls & catalogo & ";Extended Properties=dBase IV;User ID=Admin;Password=;Mode=ReadWrite;Jet OLEDB:System database=;Jet OLEDB:Registry Path=;Jet OLEDB:Engine Type=5;Jet OLEDB:Database Locking Mode=0;Jet OLEDB:Global Bulk Transactions=1;Jet OLEDB:Create System Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:SFP=False")

            If Globals.g_cnCatalogo.State = ConnectionState.Closed Then
                Globals.g_cnCatalogo.Open()
            End If

            Return Globals.g_cnCatalogo
        Catch ex As Exception
            ' Callers must check for Nothing, since the dialog appears only when g_mostrarError is
            ' set.
            msg(Globals.g_mostrarError, "Conexion", "No se pudo conectar a " & catalogo, ex)
            Return Nothing
        End Try
    End Function

    Public Shared Sub espera(ByVal p_tiempo As Integer) 'en segundos
        Try
            Dim inicio = Now
            ' The loop spins the CPU without yielding, and it exits only once elapsed time
            ' strictly exceeds p_tiempo.
            Do
                Dim ahora = Now
                Dim transcurrido = ahora.Subtract(inicio)
                If transcurrido.TotalSeconds > p_tiempo Then
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            msg(Globals.g_mostrarError, "espera", "0.0.0", ex)
        End Try
    End Sub

    Public Shared Function descomprimir(ByVal array_libres() As Byte) As Byte()
        Try
            Dim entradaZip As ZipInputStream
            Dim memorystream_libres As New MemoryStream(array_libres)
            entradaZip = New ZipInputStream(memorystream_libres)

            Dim thisEntry As ZipEntry
            ' Only the first entry is read, and an archive with no entries throws here, so the
            ' function returns Nothing.
            thisEntry = entradaZip.GetNextEntry()

            Dim salidaMemoria As New MemoryStream
            Dim archivoEntrada As String = Path.GetFileName(thisEntry.Name)
            Dim salidaMemoriaArray() As Byte
            Dim tamano As Integer = 0

            If archivoEntrada <> String.Empty Then 'descomprimir
                Dim size As Integer = 2048
                ' The buffer has 2049 elements, and Read may fill any part of it.
                Dim data(2048) As Byte
                Dim Salir As Boolean = False

                While Not Salir
                    size = entradaZip.Read(data, 0, data.Length)

                    If size > 0 Then
                        tamano += size
                        salidaMemoria.Write(data, 0, size)
                    Else
                        Salir = True
                    End If
                End While
                salidaMemoria.Close()
            End If

            ' GetBuffer can be longer than the data written, so the next ReDim trims the array to
            ' tamano bytes; for example, 5000 bytes read keep indices 0 to 4999, and a directory
            ' entry gives an empty array.
            salidaMemoriaArray = salidaMemoria.GetBuffer()
            salidaMemoria.Close()
            ReDim Preserve salidaMemoriaArray(0 To (tamano - 1))

            liberaMemoria()
            Return salidaMemoriaArray
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function

    Public Shared Sub msg(ByVal err As Boolean, ByVal funcion As String, ByVal texto As String, ByVal ex As System.Exception)
        If err = True Then
            ' ex must not be Nothing, because its full text goes into the dialog.
            MsgBox("Error en " + funcion + vbCrLf + vbCrLf + texto + vbCrLf + vbCrLf + ex.ToString)
        End If
    End Sub

    <DllImportAttribute("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function SetProcessWorkingSetSize(ByVal process As IntPtr, ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Boolean
    End Function

    Public Shared Sub liberaMemoria()
        Try
            Dim proc As Process = Process.GetCurrentProcess()
            ' Passing -1 for both sizes asks Windows to trim the working set, and any failure is
            ' ignored.
            SetProcessWorkingSetSize(proc.Handle, -1, -1)
        Catch ex As Exception
        End Try
    End Sub
End Class
End Namespace
