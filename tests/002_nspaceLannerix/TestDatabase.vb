Imports AppGlobals

''' <summary>
''' The main database of the screens' tests: an SQLite file opened as AppData.gg_cnLanneRix through
''' the program's own (Jet stand-in) OleDbConnection, made from the shipped schema as start.sh does.
''' </summary>
Friend Module TestDatabase
    Friend Function DbFolder() As String
        Dim db = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(db, "002_nspaceLannerix", "db"))
            db = Path.GetDirectoryName(db.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(db, "002_nspaceLannerix", "db")
    End Function

    ''' <summary>Makes and opens the file with every area's script; the scripts named in first run before the rest.</summary>
    Friend Sub OpenMainDatabase(file As String, ParamArray first() As String)
        IO.File.WriteAllBytes(file, {}) ' an empty file is an empty SQLite database
        ' System.Data holds an OleDbConnection of the same name: the program's is the stand-in.
        AppData.gg_cnLanneRix = Activator.CreateInstance(GetType(AppData).Assembly.GetType("System.Data.OleDb.OleDbConnection"), "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        AppData.gg_cnLanneRix.Open()
        For Each script In first
            Run(IO.File.ReadAllText(Path.Combine(DbFolder(), script)))
        Next
        ' Every script but the example data, the other databases' and those already run.
        For Each script In Directory.GetFiles(DbFolder(), "*.sql")
            If {"ejemplo.sql", "catalogo.sql", "idiomas.sql"}.Concat(first).Contains(Path.GetFileName(script)) Then Continue For
            Run(IO.File.ReadAllText(script))
        Next
    End Sub

    Friend Sub Run(sql As String)
        For Each statement In sql.Split({";" & vbLf, ";" & vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim text = String.Join(vbLf, statement.Split({vbLf}, StringSplitOptions.None).Where(Function(l) Not l.TrimStart().StartsWith("--")))
            If text.Trim().Length = 0 Then Continue For
            Dim command = AppData.gg_cnLanneRix.CreateCommand()
            command.CommandText = text
            command.ExecuteNonQuery()
        Next
    End Sub

    Friend Function Scalar(sql As String) As Object
        Dim command = AppData.gg_cnLanneRix.CreateCommand()
        command.CommandText = sql
        Return command.ExecuteScalar()
    End Function
End Module
