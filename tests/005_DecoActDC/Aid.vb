Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Test aids: the part's Friend globals and private members are reached by reflection.</summary>
Friend Module Aid
    ''' <summary>
    ''' Globals holds the part's shared state in static fields; SetGlobal and GetGlobal reach them
    ''' by name through GetField, which with no binding flags finds only public ones.
    ''' </summary>
    Private ReadOnly Globals As Type = GetType(Actualizar).Assembly.GetType("Launcher.Support.GlobalState")
    ''' <summary>
    ''' Any widens lookups to public and non-public, instance and static members, so SetField,
    ''' Member and Run can reach a form's private fields, properties and methods.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static

    ''' <summary>
    ''' The module's shared constructor runs before any of its members is first used, pointing
    ''' Mono's registry at a fresh folder so the tests' registry writes land there.
    ''' </summary>
    Sub New()
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", NewFolder())
    End Sub

    ''' <summary>
    ''' Each call gives a new folder under the temp path with a GUID name, ending in "/" so callers
    ''' append file names directly, as NewLog does.
    ''' </summary>
    Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "decoactdc-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d & "/"
    End Function

    Sub SetGlobal(ByVal name As String, ByVal value As Object)
        Globals.GetField(name).SetValue(Nothing, value)
    End Sub

    Function GetGlobal(ByVal name As String) As Object
        Return Globals.GetField(name).GetValue(Nothing)
    End Function

    Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, Any).SetValue(target, value)
    End Sub

    Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetProperty(name, Any).GetValue(target)
    End Function

    ''' <summary>Presses button on the next Mensaje dialog that opens (a modal one blocks the test).</summary>
    Sub AnswerNextDialog(ByVal button As String)
        ' This Windows Forms timer ticks only while the calling thread pumps messages, so the
        ' dialog must open on that thread's message loop for the press to happen.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is Mensaje AndAlso f.Visible Then
                                           ' Disposing the timer first stops further ticks, so
                                           ' each call answers one dialog and leaves any dialog
                                           ' the click opens alone.
                                           timer.Dispose()
                                           ' Find also searches nested containers; indexing with 0
                                           ' throws when the dialog has no control of that name.
                                           CType(f.Controls.Find(button, True)(0), Button).PerformClick()
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' The name must match one method of the target's type, since GetMethod without parameter types
    ''' cannot choose among overloads; args must fit that method's parameters.
    ''' </summary>
    Function Run(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Any).Invoke(target, args)
    End Function

    ''' <summary>A log file of its own for the part's escribirFicheroLog, whose file name is hidden.</summary>
    Function NewLog() As String
        Dim log As String = NewFolder() & "log.txt"
        SetGlobal("gg_ficheroLog", log)
        Return log
    End Function

    Function ReadLog(ByVal log As String) As String
        ' A missing file reads as empty text, so callers can assert on the log even when nothing
        ' was written.
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function
End Module

''' <summary>Catalogue files made from the part's shipped schema (sql/catalogo.sql), as SQLite files.</summary>
Friend Module Catalogues
    Function Schema(ByVal name As String) As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs from the test host's base folder through its parents until one holds
        ' 005_DecoActDC/sql/name, so the schema must lie under some ancestor folder.
        Do Until File.Exists(Path.Combine(dir.FullName, "005_DecoActDC", "sql", name))
            dir = dir.Parent
        Loop
        Return File.ReadAllText(Path.Combine(dir.FullName, "005_DecoActDC", "sql", name))
    End Function

    ''' <summary>Runs sql on the SQLite file (made if missing), the shipped schema first when asked.</summary>
    Sub Make(ByVal file As String, ByVal withSchema As Boolean, ByVal sql As String)
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cm = cn.CreateCommand()
                ' The schema text and sql form one command text, so the provider runs several
                ' statements at once; sql follows the schema's last statement directly.
                cm.CommandText = If(withSchema, Schema("catalogo.sql"), "") & sql
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Function Scalar(ByVal file As String, ByVal sql As String) As Object
        ' Each call opens its own connection, so it sees whatever Make or the code under test has
        ' written to the file.
        Using cn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cm = cn.CreateCommand()
                cm.CommandText = sql
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
