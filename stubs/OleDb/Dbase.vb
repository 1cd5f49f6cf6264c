' dBase IV tables for the Jet/OleDb stand-in over SQLite (OleDb.vb). With
' "Extended Properties=dBase IV" the Data Source is a folder and each .dbf file in it is a table.
' On Open every file is read into an in-memory SQLite database; after each statement the tables
' it changed are written back to their files (and a dropped table's file is deleted).
' Field types: C text, N/F numbers (Double), D dates, L logicals; other fields (memo block
' numbers and the like) are kept as their raw text. Blank fields read as Null.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' Lets an in-memory SQLite database stand in for a folder of dBase tables. The DbaseFolder
    ''' constructor loads each .dbf file into a new SQLite table through DbaseField.Parse, keeping
    ''' each file's field layout and language byte, and registers an update hook that marks every
    ''' table touched by a row change. Save must follow each statement, since the marks are cleared
    ''' only there; it rewrites each marked table in full, or every table after DDL, and deletes the
    ''' file of any loaded table that is gone. Write pads each value to its field width with Format
    ''' and builds fields for new columns with FromSql. Records flagged deleted are skipped on load,
    ''' so they are absent from the file after its first rewrite.
    ''' </summary>
    Friend Class DbaseField
        Public Name As String
        Public Type As Char
        Public Length As Integer
        Public Decimals As Integer

        Public Function SqlType() As String
            Select Case Type
                Case "N"c, "F"c : Return "DOUBLE"
                Case "D"c : Return "DATE"
                Case "L"c : Return "BIT"
                Case Else : Return "VARCHAR(" & Length & ")"
            End Select
        End Function

        ' A field for a column that no file describes, from its declared SQL type.
        Public Shared Function FromSql(name As String, sqlType As String) As DbaseField
            Dim t = sqlType.ToUpperInvariant()
            Dim size = Text.RegularExpressions.Regex.Match(t, "\((\d+)")
            Dim f As New DbaseField With {.Name = name, .Type = "C"c, .Length = If(size.Success, Math.Min(254, CInt(size.Groups(1).Value)), 254)}
            If t.StartsWith("INT") OrElse t.StartsWith("LONG") OrElse t.StartsWith("SMALLINT") OrElse t.StartsWith("COUNTER") OrElse t.StartsWith("BYTE") Then
                f.Type = "N"c : f.Length = 11 : f.Decimals = 0
            ElseIf t.StartsWith("DOUBLE") OrElse t.StartsWith("FLOAT") OrElse t.StartsWith("REAL") OrElse t.StartsWith("SINGLE") OrElse
                   t.StartsWith("NUMERIC") OrElse t.StartsWith("DECIMAL") OrElse t.StartsWith("CURRENCY") Then
                f.Type = "N"c : f.Length = 20 : f.Decimals = 6
            ElseIf t.StartsWith("DATE") OrElse t.StartsWith("TIME") Then
                f.Type = "D"c : f.Length = 8
            ElseIf t.StartsWith("BIT") OrElse t.StartsWith("YESNO") OrElse t.StartsWith("BOOL") OrElse t.StartsWith("LOGICAL") Then
                f.Type = "L"c : f.Length = 1
            End If
            Return f
        End Function

        Public Function Parse(raw As String) As Object
            Dim t = raw.Trim(" "c, ChrW(0))
            If t = "" Then Return DBNull.Value
            Select Case Type
                Case "N"c, "F"c
                    Dim d As Double
                    If Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
                    Return DBNull.Value
                Case "D"c
                    Dim d As Date
                    If Date.TryParseExact(t, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                    Return DBNull.Value
                Case "L"c
                    If "TtYy".Contains(t) Then Return True
                    If "FfNn".Contains(t) Then Return False
                    Return DBNull.Value
                Case Else
                    Return raw.TrimEnd(" "c, ChrW(0))
            End Select
        End Function

        Public Function Format(value As Object, enc As Encoding) As Byte()
            Dim s = ""
            If value Is Nothing OrElse IsDBNull(value) Then
                If Type = "L"c Then s = "?"
            Else
                Select Case Type
                    Case "N"c, "F"c
                        s = Convert.ToDouble(value).ToString("F" & Decimals, CultureInfo.InvariantCulture).PadLeft(Length)
                        If s.Length > Length Then s = New String("*"c, Length)
                    Case "D"c : s = Convert.ToDateTime(value).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                    Case "L"c : s = If(Convert.ToBoolean(value), "T", "F")
                    Case Else : s = Convert.ToString(value, CultureInfo.InvariantCulture)
                End Select
            End If
            Dim bytes(Length - 1) As Byte
            For i = 0 To Length - 1
                bytes(i) = 32
            Next
            Dim text = enc.GetBytes(s)
            Array.Copy(text, bytes, Math.Min(text.Length, Length))
            Return bytes
        End Function
    End Class

    Friend Class DbaseFolder
        Private ReadOnly _folder As String
        Private ReadOnly _db As SqliteConnection
        Private ReadOnly _files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _fields As New Dictionary(Of String, List(Of DbaseField))(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _language As New Dictionary(Of String, Byte)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly _dirty As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(folder As String, db As SqliteConnection)
            _folder = folder
            _db = db
            For Each file In Directory.GetFiles(folder)
                If Path.GetExtension(file).ToLowerInvariant() = ".dbf" Then Load(file)
            Next
            AddHandler db.Update, Sub(sender, e) _dirty.Add(e.Table)
        End Sub

        ' The language driver byte names the code page of the text.
        Private Shared Function CodePage(language As Byte) As Encoding
            Select Case language
                Case 1 : Return Encoding.GetEncoding(437)
                Case 2 : Return Encoding.GetEncoding(850)
                Case Else : Return Encoding.GetEncoding(1252)
            End Select
        End Function

        ' Header: record count at 4, header length at 8, record length at 10, language driver at
        ' 29; 32-byte field descriptors from 32 up to a 0x0D; then the records, each after a
        ' deletion flag ("*" when deleted).
        Private Sub Load(file As String)
            Dim b = IO.File.ReadAllBytes(file)
            Dim count = BitConverter.ToInt32(b, 4)
            Dim headerLength As Integer = BitConverter.ToUInt16(b, 8)
            Dim recordLength As Integer = BitConverter.ToUInt16(b, 10)
            Dim enc = CodePage(b(29))
            Dim fields As New List(Of DbaseField)
            Dim pos = 32
            While pos + 32 <= headerLength AndAlso b(pos) <> &HD
                fields.Add(New DbaseField With {.Name = Encoding.ASCII.GetString(b, pos, 11).Split(ChrW(0))(0).Trim(),
                    .Type = Char.ToUpperInvariant(ChrW(b(pos + 11))), .Length = b(pos + 16), .Decimals = b(pos + 17)})
                pos += 32
            End While
            Dim table = Path.GetFileNameWithoutExtension(file)
            _files(table) = file
            _fields(table) = fields
            _language(table) = b(29)
            Using c = _db.CreateCommand()
                c.CommandText = "CREATE TABLE [" & table & "] (" & String.Join(", ", fields.Select(Function(f) "[" & f.Name & "] " & f.SqlType())) & ")"
                c.ExecuteNonQuery()
            End Using
            Using tx = _db.BeginTransaction(), c = _db.CreateCommand()
                c.CommandText = "INSERT INTO [" & table & "] VALUES (" & String.Join(", ", fields.Select(Function(f) "?")) & ")"
                For Each f In fields
                    c.Parameters.Add(New SqliteParameter())
                Next
                For r = 0 To count - 1
                    Dim offset = headerLength + r * recordLength
                    If offset + recordLength > b.Length Then Exit For
                    If b(offset) = AscW("*"c) Then Continue For
                    offset += 1
                    For i = 0 To fields.Count - 1
                        c.Parameters(i).Value = fields(i).Parse(enc.GetString(b, offset, fields(i).Length))
                        offset += fields(i).Length
                    Next
                    c.ExecuteNonQuery()
                Next
                tx.Commit()
            End Using
        End Sub

        ' After a statement: a DDL statement may have created, altered or dropped any table.
        Public Sub Save(ddl As Boolean)
            If ddl Then
                Dim names = OleDbConnection.TableNames(_db)
                For Each table In _files.Keys.ToList()
                    If Not names.Contains(table, StringComparer.OrdinalIgnoreCase) Then
                        File.Delete(_files(table))
                        _files.Remove(table)
                    End If
                Next
                For Each table In names
                    _dirty.Add(table)
                Next
            End If
            For Each table In _dirty.ToList()
                Write(table)
            Next
            _dirty.Clear()
        End Sub

        Private Sub Write(table As String)
            Dim fields As New List(Of DbaseField)
            Dim known = If(_fields.ContainsKey(table), _fields(table), New List(Of DbaseField))
            Using c = _db.CreateCommand()
                c.CommandText = "PRAGMA table_info([" & table & "])"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        Dim name = rd.GetString(1)
                        fields.Add(If(known.FirstOrDefault(Function(f) f.Name.Equals(name, StringComparison.OrdinalIgnoreCase)),
                                      DbaseField.FromSql(name, Convert.ToString(rd(2)))))
                    End While
                End Using
            End Using
            If fields.Count = 0 Then Return
            _fields(table) = fields
            If Not _files.ContainsKey(table) Then _files(table) = Path.Combine(_folder, table & ".dbf")
            Dim language As Byte = If(_language.ContainsKey(table), _language(table), CByte(&H57))
            Dim enc = CodePage(language)

            Dim records As New List(Of Object())
            Using c = _db.CreateCommand()
                c.CommandText = "SELECT * FROM [" & table & "]"
                Using rd = c.ExecuteReader()
                    While rd.Read()
                        Dim values(rd.FieldCount - 1) As Object
                        rd.GetValues(values)
                        records.Add(values)
                    End While
                End Using
            End Using

            Using ms As New MemoryStream(), w As New BinaryWriter(ms)
                w.Write(CByte(3))
                w.Write(CByte(Date.Today.Year - 1900))
                w.Write(CByte(Date.Today.Month))
                w.Write(CByte(Date.Today.Day))
                w.Write(records.Count)
                w.Write(CUShort(32 + 32 * fields.Count + 1))
                w.Write(CUShort(1 + fields.Sum(Function(f) f.Length)))
                w.Write(New Byte(16) {})
                w.Write(language)
                w.Write(New Byte(1) {})
                For Each f In fields
                    Dim name(10) As Byte
                    Dim ascii = Encoding.ASCII.GetBytes(f.Name)
                    Array.Copy(ascii, name, Math.Min(10, ascii.Length))
                    w.Write(name)
                    w.Write(CByte(AscW(f.Type)))
                    w.Write(New Byte(3) {})
                    w.Write(CByte(f.Length))
                    w.Write(CByte(f.Decimals))
                    w.Write(New Byte(13) {})
                Next
                w.Write(CByte(&HD))
                For Each values In records
                    w.Write(CByte(32))
                    For i = 0 To fields.Count - 1
                        w.Write(fields(i).Format(values(i), enc))
                    Next
                Next
                w.Write(CByte(&H1A))
                w.Flush()
                File.WriteAllBytes(_files(table), ms.ToArray())
            End Using
        End Sub
    End Class

End Namespace
