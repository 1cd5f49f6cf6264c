' Stand-in for System.Data.OleDb with the Jet (Access) provider, which Mono does not implement.
' The Data Source of an Access connection string is an SQLite file, opened through
' Mono.Data.Sqlite; Provider, passwords and the other keys are accepted and ignored. The Jet SQL
' the programs send is adapted to SQLite before it runs (JetSql below). With
' "Extended Properties=dBase IV" the Data Source is a folder of .dbf tables (see Dbase.vb).
' Only the members the programs use are declared.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' Imitates an ADO.NET provider over Mono.Data.Sqlite. OleDbConnection owns the
    ''' SqliteConnection and, for a dBase folder, the DbaseFolder over an in-memory one.
    ''' OleDbCommand.Run copies each parameter's converted value into a new SqliteCommand, rewrites
    ''' the text with JetSql.Translate and, once it has run, has the folder save. Translate may run
    ''' statements of its own first: attaching other files, reading table columns, creating a SELECT
    ''' INTO target. The OleDbType members here are numbered from 0 in declaration order, not with
    ''' the OLE DB type codes of the real enum, so casts between the enum and integers differ.
    ''' </summary>
    Public Enum OleDbType
        Empty
        VarChar
        VarWChar
        LongVarChar
        [Double]
        [Integer]
        [Boolean]
        [Date]
        DBDate
        LongVarBinary
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Columns As New Guid("c8b52214-5cf3-11ce-ade5-00aa0044773d")
    End Class

    <Serializable>
    Public Class OleDbException
        Inherits DbException
        Friend Sub New(message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class OleDbConnection
        Inherits DbConnection
        Private _cs As String
        Private _source As String = ""
        Private _dbase As Boolean
        Private ReadOnly _attached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Friend Inner As SqliteConnection
        Friend Dbf As DbaseFolder

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetIsNull))
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ' Keys are read in order, so where one appears twice the last one wins.
        Public Overrides Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                _cs = value
                ' Values are split at every ';', so a quoted value that contains one is cut short,
                ' where the real parser keeps it whole. Setting this while open is accepted, which
                ' the real class refuses with InvalidOperationException.
                For Each part In If(value, "").Split(";"c)
                    Dim i = part.IndexOf("="c)
                    If i < 0 Then Continue For
                    Dim key = part.Substring(0, i).Trim().ToLowerInvariant()
                    Dim v = part.Substring(i + 1).Trim().Trim(""""c, "'"c)
                    If key = "data source" Then _source = v
                    If key = "extended properties" Then _dbase = v.ToLowerInvariant().StartsWith("dbase")
                Next
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _source
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' Reports SQLite's version; while closed, Inner is Nothing, so this throws
                ' NullReferenceException where the real property throws InvalidOperationException.
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
            End Get
        End Property

        Friend Shared Function LocalPath(p As String) As String
            Return If(Path.DirectorySeparatorChar = "/"c, p.Replace("\"c, "/"c), p)
        End Function

        Public Overrides Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed.")
            Dim p = LocalPath(_source)
            If _dbase Then
                If Not Directory.Exists(p) Then Throw New OleDbException("'" & _source & "' is not a valid path.")
                Inner = New SqliteConnection("Data Source=:memory:")
                Inner.Open()
                Dbf = New DbaseFolder(p, Inner)
            Else
                If Not File.Exists(p) Then Throw New OleDbException("Could not find file '" & _source & "'.")
                Inner = New SqliteConnection("Data Source=" & p)
                Inner.Open()
            End If
        End Sub

        Public Overrides Sub Close()
            If Inner IsNot Nothing Then Inner.Dispose()
            Inner = Nothing
            Dbf = Nothing
            _attached.Clear()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Inner.BeginTransaction())
        End Function

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' The isolationLevel argument is dropped, so SQLite's default applies; the real class
            ' passes it on to the provider.
            Return BeginTransaction()
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        ' Columns rowset: a row (TABLE_NAME, COLUMN_NAME) for each column, in table order, of the
        ' table named in restrictions(2), or of every table when it is Nothing.
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            If schema <> OleDbSchemaGuid.Columns Then Throw New NotSupportedException()
            Dim wantTable = If(restrictions IsNot Nothing AndAlso restrictions.Length > 2 AndAlso restrictions(2) IsNot Nothing, restrictions(2).ToString(), Nothing)
            ' Only TABLE_NAME and COLUMN_NAME are filled; the real Columns rowset also has
            ' catalog, schema, ordinal, data type and nullability columns.
            Dim result As New DataTable("Columns")
            result.Columns.Add("TABLE_NAME")
            result.Columns.Add("COLUMN_NAME")
            For Each t In TableNames(Inner)
                If wantTable IsNot Nothing AndAlso Not t.Equals(wantTable, StringComparison.OrdinalIgnoreCase) Then Continue For
                For Each c In TableColumns(t)
                    result.Rows.Add(t, c.Key)
                Next
            Next
            Return result
        End Function

        Friend Shared Function TableNames(db As SqliteConnection) As List(Of String)
            Dim names As New List(Of String)
            Using c = db.CreateCommand()
                c.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' ORDER BY name"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        names.Add(rd.GetString(0))
                    End While
                End Using
            End Using
            Return names
        End Function

        ' Column name and declared type, in table order.
        Friend Function TableColumns(table As String) As List(Of KeyValuePair(Of String, String))
            Dim cols As New List(Of KeyValuePair(Of String, String))
            Using c = Inner.CreateCommand()
                c.CommandText = "PRAGMA table_info([" & table & "])"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        cols.Add(New KeyValuePair(Of String, String)(rd.GetString(1), Convert.ToString(rd(2))))
                    End While
                End Using
            End Using
            Return cols
        End Function

        ' Another file named in the SQL ([MS Access;DATABASE=path].[table]) is attached under an alias.
        Friend Function Attach(file As String) As String
            If Not _attached.ContainsKey(file) Then
                If Not IO.File.Exists(LocalPath(file)) Then Throw New OleDbException("Could not find file '" & file & "'.")
                Dim name = "jet" & _attached.Count
                Using c = Inner.CreateCommand()
                    c.CommandText = "ATTACH DATABASE ? AS " & name
                    c.Parameters.Add(New SqliteParameter With {.Value = LocalPath(file)})
                    c.ExecuteNonQuery()
                End Using
                _attached(file) = name
            End If
            Return _attached(file)
        End Function

        Friend ReadOnly Property IsDbase As Boolean
            Get
                Return _dbase
            End Get
        End Property
    End Class

    Public Class OleDbTransaction
        Inherits DbTransaction
        Private ReadOnly _cn As OleDbConnection
        Private ReadOnly _inner As SqliteTransaction

        Friend Sub New(cn As OleDbConnection, inner As SqliteTransaction)
            _cn = cn
            _inner = inner
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _cn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            _inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            _inner.Rollback()
        End Sub
    End Class

    Public Class OleDbParameter
        Inherits DbParameter
        Public Property OleDbType As OleDbType
        ''' <summary>
        ''' DbType and OleDbType are independent here; the real class keeps them in step, so setting
        ''' one changes the other.
        ''' </summary>
        Public Overrides Property DbType As DbType
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Sub New()
        End Sub

        Public Sub New(name As String, type As OleDbType, Optional size As Integer = 0)
            ParameterName = name
            OleDbType = type
            Me.Size = size
        End Sub

        ''' <summary>
        ''' Empty body; the real method clears the set type so that it is inferred from Value again.
        ''' </summary>
        Public Overrides Sub ResetDbType()
        End Sub

        ' The value converted to the parameter's type, as Jet converts it.
        Friend Function SqlValue() As Object
            Dim v = Value
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Select Case OleDbType
                Case OleDbType.VarChar, OleDbType.VarWChar, OleDbType.LongVarChar : Return Convert.ToString(v)
                Case OleDbType.Double : Return Convert.ToDouble(v)
                Case OleDbType.Integer : Return Convert.ToInt32(v)
                Case OleDbType.Boolean : Return Convert.ToBoolean(v)
                Case OleDbType.Date, OleDbType.DBDate : Return Convert.ToDateTime(v)
            End Select
            Return v
        End Function
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _list As New List(Of OleDbParameter)

        Public Overloads Function Add(p As OleDbParameter) As OleDbParameter
            _list.Add(p)
            Return p
        End Function

        Public Overloads Function Add(name As String, type As OleDbType, Optional size As Integer = 0) As OleDbParameter
            Return Add(New OleDbParameter(name, type, size))
        End Function

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter With {.ParameterName = name, .Value = value})
        End Function

        Public Overloads Overrides Function Add(value As Object) As Integer
            ' Nothing is stored as it is here, where the real collection rejects a null parameter.
            _list.Add(DirectCast(value, OleDbParameter))
            Return _list.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            _list.Clear()
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _list
            End Get
        End Property

        Public Overloads Overrides Function Contains(value As Object) As Boolean
            Return _list.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_list, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _list.GetEnumerator()
        End Function

        Public Overloads Overrides Function IndexOf(value As Object) As Integer
            Return _list.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(parameterName As String) As Integer
            Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            _list.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            ' A parameter that is not in the list is ignored here, where the real collection
            ' throws ArgumentException.
            _list.Remove(TryCast(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(index As Integer)
            _list.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(parameterName As String)
            ' An unknown name gives IndexOf -1, so List.RemoveAt throws
            ' ArgumentOutOfRangeException where the real collection throws
            ' IndexOutOfRangeException; SetParameter by name does the same.
            _list.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overloads Overrides Function GetParameter(index As Integer) As DbParameter
            Return _list(index)
        End Function

        Protected Overloads Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("No parameter named '" & parameterName & "'.")
            Return _list(i)
        End Function

        Protected Overloads Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _list(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            SetParameter(IndexOf(parameterName), value)
        End Sub
    End Class

    Public Class OleDbCommand
        Inherits DbCommand
        Private ReadOnly _params As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String
        ''' <summary>
        ''' Run never reads CommandTimeout, CommandType or Transaction: a StoredProcedure or
        ''' TableDirect command is sent as plain text, and a command joins any open SQLite
        ''' transaction whether or not Transaction is set, where the real class requires it to be
        ''' set.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource
        Public Shadows Property Connection As OleDbConnection
        Public Shadows Property Transaction As OleDbTransaction

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _params
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Transaction
            End Get
            Set(value As DbTransaction)
                Transaction = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing here.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return CreateParameter()
        End Function

        ' Runs the adapted SQL; parameters bind by position, whatever their names. An SQLite error
        ' comes out as an OleDbException, and on a dBase folder the changed tables are saved.
        Private Function Run(Of T)(action As Func(Of SqliteCommand, T)) As T
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command needs an open connection.")
            End If
            Try
                ' Not disposed here: a reader that it returns still uses it.
                Dim c = Connection.Inner.CreateCommand()
                c.CommandText = JetSql.Translate(If(CommandText, ""), Connection)
                For Each p As OleDbParameter In _params
                    c.Parameters.Add(New SqliteParameter With {.Value = p.SqlValue()})
                Next
                Dim result = action(c)
                If Connection.Dbf IsNot Nothing Then Connection.Dbf.Save(JetSql.IsDdl(CommandText))
                Return result
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Run(Function(c) c.ExecuteNonQuery())
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Run(Function(c) c.ExecuteScalar())
        End Function

        Public Shadows Function ExecuteReader(Optional behavior As CommandBehavior = CommandBehavior.Default) As OleDbDataReader
            Return New OleDbDataReader(ExecuteDbDataReader(behavior))
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Run(Of DbDataReader)(Function(c) c.ExecuteReader(behavior))
        End Function
    End Class

    ''' <summary>
    ''' Does not derive from DbDataReader as the real class does, so it cannot go where an
    ''' IDataReader is wanted, such as DataTable.Load; called through DbCommand, ExecuteReader
    ''' returns the SQLite reader itself.
    ''' </summary>
    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly _r As DbDataReader

        Friend Sub New(reader As DbDataReader)
            _r = reader
        End Sub

        Public Function Read() As Boolean
            Return _r.Read()
        End Function

        Public ReadOnly Property HasRows As Boolean
            Get
                Return _r.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return _r(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Object
            Get
                Return _r(index)
            End Get
        End Property

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return _r.IsClosed
            End Get
        End Property

        Public Sub Close()
            _r.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _r.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter
        Friend Builder As OleDbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Me.New(New OleDbCommand(selectCommandText, selectConnection))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return DirectCast(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(value As RowUpdatingEventArgs)
            If Builder IsNot Nothing Then Builder.Handle(value)
        End Sub
    End Class

    Public Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        ' Without a QuotePrefix/QuoteSuffix, Jet's brackets.
        Public Overloads Function QuoteIdentifier(unquotedIdentifier As String, connection As OleDbConnection) As String
            ' The connection argument is ignored; the real method reads the quote characters from
            ' it when none are set.
            Dim prefix = If(String.IsNullOrEmpty(QuotePrefix), "[", QuotePrefix)
            Dim suffix = If(String.IsNullOrEmpty(QuoteSuffix), "]", QuoteSuffix)
            Return prefix & unquotedIdentifier.Replace(suffix, suffix & suffix) & suffix
        End Function

        Public Overloads Overrides Function QuoteIdentifier(unquotedIdentifier As String) As String
            Return QuoteIdentifier(unquotedIdentifier, Nothing)
        End Function

        Friend Sub Handle(e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub

        ''' <summary>
        ''' Empty: the real builder sets each generated parameter's type, precision and scale from
        ''' the schema, so here they keep OleDbType.Empty and SqlValue passes values through
        ''' unconverted.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(parameter As DbParameter, row As DataRow, statementType As StatementType, whereClause As Boolean)
        End Sub

        Protected Overloads Overrides Function GetParameterName(parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overloads Overrides Function GetParameterName(parameterName As String) As String
            Return "@" & parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(adapter As DbDataAdapter)
            Dim a = DirectCast(adapter, OleDbDataAdapter)
            a.Builder = If(a.Builder Is Me, Nothing, Me)
        End Sub
    End Class

    ' Jet's IsNull(x) as an SQLite function (ISNULL is an operator in SQLite).
    <SqliteFunction(Name:="jet_isnull", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Return args(0) Is Nothing OrElse IsDBNull(args(0))
        End Function
    End Class

    ' The Jet SQL the programs send, rewritten for SQLite. String literals are set aside first so
    ' that nothing inside them is touched. Backticks and LIMIT, which Jet refuses, are refused.
    Friend NotInheritable Class JetSql
        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        Friend Shared Function IsDdl(sql As String) As Boolean
            Return Regex.IsMatch(If(sql, ""), "^\s*(CREATE|ALTER|DROP|SELECT\b.*\bINTO)\b", Opt)
        End Function

        Friend Shared Function Translate(sql As String, cn As OleDbConnection) As String
            Dim literals As New List(Of String)
            ' Double-quoted text is restored unchanged, so SQLite reads "x" as a column when one
            ' of that name exists and only otherwise as text, where Jet reads it as text.
            Dim s = Regex.Replace(sql, "'(?:[^']|'')*'|""(?:[^""]|"""")*""",
                                  Function(m)
                                      literals.Add(m.Value)
                                      Return ChrW(1) & (literals.Count - 1) & ChrW(2)
                                  End Function)
            Dim restore = Function(x As String) Regex.Replace(x, ChrW(1) & "(\d+)" & ChrW(2), Function(m) literals(CInt(m.Groups(1).Value)))

            If s.Contains("`") OrElse Regex.IsMatch(s, "\bLIMIT\b", Opt) Then Throw New OleDbException("Syntax error in SQL statement.")
            If cn.IsDbase Then s = Regex.Replace(s, "[\\/]?([\w$]+)\.dbf\b", "$1", Opt)
            s = Regex.Replace(s, "\[MS Access;DATABASE=([^\]]*)\]", Function(m) cn.Attach(restore(m.Groups(1).Value)), Opt)
            s = Regex.Replace(s, "#([^#\x01]+)#", AddressOf DateLiteral)
            s = Regex.Replace(s, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", Opt)
            s = Regex.Replace(s, "@@IDENTITY\b", "last_insert_rowid()", Opt)
            ' Jet takes UPDATE t SET t.col = …; SQLite only a bare column name after SET.
            Dim upd = Regex.Match(s, "^\s*UPDATE\s+(\w+)\s+SET\b", Opt)
            If upd.Success Then s = Regex.Replace(s, "\b" & upd.Groups(1).Value & "\.(?=\w)", "", Opt)
            s = Regex.Replace(s, "@\w+", "?")
            s = Regex.Replace(s, "\bLen\s*\(", "length(", Opt)
            s = Regex.Replace(s, "\bIsNull\s*\(", "jet_isnull(", Opt)
            ' Jet reads a bare name that starts with digits (010_TABLA, 2_lineas) as a name, SQLite
            ' does not: such names are bracketed. Numbers, 1e5 among them, and [names] stay.
            s = Regex.Replace(s, "\[[^\]]*\]|(?<![\w\x01])(?>\d+)(?![eE][+-]?\d)[A-Za-z_]\w*", Function(m) If(m.Value.StartsWith("["), m.Value, "[" & m.Value & "]"))

            ' Jet reads a bare name in ORDER BY as the output column of that name (t.name in the
            ' select list); SQLite calls it ambiguous where another table has the name too.
            Dim order = Regex.Match(s, "^(\s*SELECT\s+(.+?)\s+FROM\s.+\bORDER\s+BY\s)(.+)$", Opt)
            If order.Success Then
                s = order.Groups(1).Value & Regex.Replace(order.Groups(3).Value, "(?<![\w.\[])[A-Za-z_]\w*(?![\w.(])",
                    Function(m)
                        Dim column = Regex.Match(order.Groups(2).Value & ",", "(?<![\w.\[])\w+\." & m.Value & "(?=\s*,)", Opt)
                        Return If(column.Success, column.Value, m.Value)
                    End Function)
            End If

            ' DDL: Jet's LONG is a 32-bit integer; a column's type change is not kept by SQLite, so
            ' it only checks that the column is there; SQLite cannot add a primary key to a table,
            ' so the table is built again with it.
            If Regex.IsMatch(s, "^\s*(ALTER|CREATE)\b", Opt) Then s = Regex.Replace(s, "\bLONG\b", "INT", Opt)
            s = Regex.Replace(s, "^\s*ALTER\s+TABLE\s+(\S+)\s+ALTER\s+COLUMN\s+(\S+).*$", "SELECT $2 FROM $1 LIMIT 0", Opt)
            Dim pk = Regex.Match(s, "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+CONSTRAINT\s+\S+\s+PRIMARY\s+KEY\s*\((.*)\)", Opt)
            If pk.Success Then
                Dim table = restore(pk.Groups(1).Value).Trim("["c, "]"c)
                Dim defs = cn.TableColumns(table).Select(Function(c) "[" & c.Key & "] " & c.Value)
                Return "DROP TABLE IF EXISTS jet_new; CREATE TABLE jet_new (" & String.Join(", ", defs) & ", PRIMARY KEY (" & restore(pk.Groups(2).Value) & "));" &
                    " INSERT INTO jet_new SELECT * FROM [" & table & "]; DROP TABLE [" & table & "]; ALTER TABLE jet_new RENAME TO [" & table & "]"
            End If

            Dim top = Regex.Match(s, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+", Opt)
            ' Jet's TOP n also returns rows tied with the nth row on the ORDER BY columns; LIMIT n
            ' stops at exactly n rows.
            If top.Success Then s = "SELECT " & top.Groups(1).Value & s.Substring(top.Length).Trim().TrimEnd(";"c) & " LIMIT " & top.Groups(2).Value

            ' SELECT cols INTO t FROM rest: a new table with the selected columns' declared types.
            Dim into = Regex.Match(s, "^\s*SELECT\s+(.+?)\s+INTO\s+(\S+)\s+FROM\s+(.+)$", Opt)
            If into.Success Then
                Dim query = restore("SELECT " & into.Groups(1).Value & " FROM " & into.Groups(3).Value.Trim().TrimEnd(";"c))
                Dim defs As New List(Of String)
                Dim table = restore(into.Groups(2).Value)
                Using c = cn.Inner.CreateCommand()
                    c.CommandText = query & " LIMIT 0"
                    Using rd = c.ExecuteReader()
                        For i = 0 To rd.FieldCount - 1
                            defs.Add("[" & rd.GetName(i) & "] " & rd.GetDataTypeName(i))
                        Next
                    End Using
                    c.CommandText = "CREATE TABLE " & table & " (" & String.Join(", ", defs) & ")"
                    c.ExecuteNonQuery()
                End Using
                Return "INSERT INTO " & table & " " & query
            End If
            Return restore(s)
        End Function

        ' #yyyy/MM/dd# or #MM/dd/yyyy#, with or without a time, as SQLite text in the form that
        ' Mono.Data.Sqlite stores dates in.
        Private Shared Function DateLiteral(m As Match) As String
            Dim d As Date
            If Not Date.TryParse(m.Groups(1).Value.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return m.Value
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function
    End Class

End Namespace
