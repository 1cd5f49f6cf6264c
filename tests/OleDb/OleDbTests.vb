Imports System.Data.OleDb
Imports System.IO
Imports Xunit

' The Jet/OleDb stand-in (stubs/OleDb) used as the programs use it, on SQL taken from their code.
Public Class OleDbTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance of the class for each test, so every test gets its own uniquely
    ''' named folder under the temp path.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "oledbtests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes every database file the test wrote, along with the folder.
        Directory.Delete(_dir, True)
    End Sub

    ' A database file and a connection string built as conexionLanneRix builds it: the second
    ' data source is the one that counts.
    Private Function OpenDb(name As String, ParamArray ddl As String()) As OleDbConnection
        Dim file = Path.Combine(_dir, name)
        ' A zero-byte file is enough to open. MissingDatabaseFileFailsToOpen shows that the file
        ' must exist.
        IO.File.WriteAllBytes(file, New Byte() {})
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;data source=" & Path.Combine(_dir, "missing.mdb") &
                                      ";jet oledb:database password=x;data source=" & file & ";jet oledb:database password=x;")
        cn.Open()
        ' The DDL statements run in the given order on the open connection, and the connection is
        ' returned still open.
        For Each statement In ddl
            Exec(cn, statement)
        Next
        Return cn
    End Function

    ''' <summary>
    ''' Each value becomes a "?" parameter in argument order, and the affected-row count is
    ''' returned.
    ''' </summary>
    Private Shared Function Exec(cn As OleDbConnection, sql As String, ParamArray values As Object()) As Integer
        Dim cmd As New OleDbCommand(sql, cn)
        For Each v In values
            cmd.Parameters.AddWithValue("?", v)
        Next
        Return cmd.ExecuteNonQuery()
    End Function

    Private Shared Function Fill(cn As OleDbConnection, sql As String) As DataTable
        Dim ds As New DataSet
        ' The adapter opens a closed connection for the Fill and closes it again. The `Call` form
        ' is needed to invoke a method directly on a `New` expression.
        Call New OleDbDataAdapter(sql, cn).Fill(ds, "t")
        Return ds.Tables("t")
    End Function

    <Fact>
    Public Sub QuestionMarkInsertAndNamedSelectBindByPosition()
        Dim cn = OpenDb("cat.mdb", "CREATE TABLE Referencias (Referencia VARCHAR(20), Descripcion VARCHAR(50), Precio DOUBLE, Activo YESNO)")
        Dim cm As New OleDbCommand("INSERT INTO Referencias (Referencia, Descripcion, Precio, Activo) VALUES (?, ?, ?, ?)", cn)
        ' Names in another order than the markers: Jet binds by position.
        cm.Parameters.Add(New OleDbParameter("@Precio", OleDbType.VarChar)).Value = "AB1"
        ' The second parameter fills the second marker, Descripcion, whatever its name or type.
        ' That is why the integer 7 reads back as the text "7".
        cm.Parameters.Add(New OleDbParameter("@Referencia", OleDbType.VarChar)).Value = 7
        cm.Parameters.Add(New OleDbParameter("@Activo", OleDbType.Double)).Value = 12.5D
        cm.Parameters.Add(New OleDbParameter("@Descripcion", OleDbType.Boolean)).Value = True
        Assert.Equal(1, cm.ExecuteNonQuery())

        Dim cmd = cn.CreateCommand()
        ' The named marker is bound by position too, so the single parameter fills it whatever its
        ' name.
        cmd.CommandText = "SELECT * FROM Referencias WHERE Referencias.Referencia LIKE @refer"
        cmd.Parameters.AddWithValue("@refer", "AB%")
        Dim dr As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
        Assert.True(dr.HasRows)
        Assert.True(dr.Read())
        Assert.Equal("7", dr("Descripcion"))
        Assert.Equal(12.5, dr("Precio"))
        Assert.Equal(True, dr(3))
        dr.Close()
        cn.Close()
    End Sub

    <Fact>
    Public Sub AdapterFillThenCommandBuilderUpdateWritesInsertsChangesAndDeletes()
        Dim cn = OpenDb("loc.mdb", "CREATE TABLE Localidades (id_loc INTEGER PRIMARY KEY AUTOINCREMENT, nombre VARCHAR(50), cp VARCHAR(5))",
                        "INSERT INTO Localidades (nombre, cp) VALUES ('Alzira', '46600')",
                        "INSERT INTO Localidades (nombre, cp) VALUES ('Sueca', '46410')")
        cn.Close()
        Dim ad As New OleDbDataAdapter("SELECT * FROM Localidades", cn)
        ' The builder derives the INSERT, UPDATE and DELETE commands from the adapter's SELECT,
        ' and Update uses them.
        Dim cb As New OleDbCommandBuilder(ad)
        Dim ds As New DataSet
        ad.Fill(ds, "Localidades")
        Dim t = ds.Tables("Localidades")
        t.Rows(0)("cp") = "46601"
        t.Rows(1).Delete()
        ' Nothing leaves id_loc to the autoincrement. After the update, Sueca is deleted, Alzira's
        ' cp is 46601 and Xativa is added, so ordering by name gives Alzira then Xativa.
        t.Rows.Add(Nothing, "Xativa", "46800")
        ad.Update(ds, "Localidades")

        Dim after = Fill(cn, "SELECT nombre, cp FROM Localidades ORDER BY nombre")
        Assert.Equal({"Alzira 46601", "Xativa 46800"}, after.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray())
        Assert.Equal(ConnectionState.Closed, cn.State)
    End Sub

    ' As frmAgregarFenvio loads Fenvio (nombreF then set in memory) and deletes one method: the
    ' optimistic WHERE compares NULL originals through its "? = 1 AND col IS NULL" checks.
    <Fact>
    Public Sub CommandBuilderDeletesAndUpdatesRowsWithNullOriginals()
        Dim cn = OpenDb("fenvio.mdb", "CREATE TABLE FENVIO (idFenvio INTEGER PRIMARY KEY, FEnvio TEXT, nombreF TEXT, IdProveedor INTEGER, id INTEGER, descripcion TEXT)",
                        "INSERT INTO FENVIO (idFenvio, FEnvio) VALUES (1, 'Agencia')", "INSERT INTO FENVIO (idFenvio, FEnvio) VALUES (2, 'Correo')")
        ' Every column except idFenvio and FEnvio was left NULL by the inserts. The generated
        ' WHERE clauses must therefore match NULL originals.
        Dim ad = New OleDbDataAdapter(New OleDbCommand("select * from Fenvio ", cn))
        Dim cb = New OleDbCommandBuilder(ad)
        Dim ds As New DataSet
        ad.Fill(ds, "Fenvio")
        For Each dRow As DataRow In ds.Tables("Fenvio").Rows
            dRow("nombreF") = dRow("FEnvio").ToString
        Next
        ds.Tables("Fenvio").Rows(1).Delete()
        ' Row 1 is updated and row 2 deleted through WHERE clauses built from NULL originals. Only
        ' "Agencia Agencia" is left.
        ad.Update(ds, "Fenvio")
        Assert.Equal({"Agencia Agencia"}, Fill(cn, "SELECT FEnvio, nombreF FROM Fenvio").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)).ToArray())
    End Sub

    ' frmListadoFabricantes' list and Lannerix's "UPDATE 2_lineas": Jet takes bare names that
    ' start with digits.
    <Fact>
    Public Sub TableNamesStartingWithDigitsNeedNoBrackets()
        ' The second insert brackets the name and the first does not, and both reach the same
        ' table.
        Dim cn = OpenDb("catalogo.mdb", "CREATE TABLE 010_TABLA_MAESTRA_FABRICANTES (id INTEGER PRIMARY KEY, Fabricante TEXT)",
                        "INSERT INTO 010_TABLA_MAESTRA_FABRICANTES VALUES (1, 'Zeta')", "INSERT INTO [010_TABLA_MAESTRA_FABRICANTES] VALUES (2, 'Alfa')")
        Dim t = Fill(cn, "SELECT * FROM 010_TABLA_MAESTRA_FABRICANTES ORDER BY Fabricante ASC")
        Assert.Equal({"Alfa", "Zeta"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Fabricante"))).ToArray())
        ' 1E1 is 10, so only id 2 matches and becomes 12, which counts as one row affected.
        Assert.Equal(1, Exec(cn, "UPDATE 010_TABLA_MAESTRA_FABRICANTES SET id = id + 1E1 WHERE id >= 2"))
    End Sub

    <Fact>
    Public Sub RolledBackTransactionKeepsRowsAndCommittedOneRemovesThem()
        Dim cn = OpenDb("tm.mdb", "CREATE TABLE CAT_TIPOSMARCAS (id INT, nombre VARCHAR(20))",
                        "INSERT INTO CAT_TIPOSMARCAS VALUES (1, 'a')", "INSERT INTO CAT_TIPOSMARCAS VALUES (2, 'b')")
        Dim cm = cn.CreateCommand()
        cm.CommandText = "DELETE * FROM CAT_TIPOSMARCAS"
        Dim th = cn.BeginTransaction()
        cm.Transaction = th
        ' Inside the transaction the Jet form "DELETE *" reports both rows deleted.
        Assert.Equal(2, cm.ExecuteNonQuery())
        th.Rollback()
        ' After the rollback there is no active transaction, so a new command without one sees
        ' both rows again.
        Assert.Equal(2, CInt(New OleDbCommand("SELECT Count(*) FROM CAT_TIPOSMARCAS", cn).ExecuteScalar()))

        th = cn.BeginTransaction()
        cm.Transaction = th
        cm.ExecuteNonQuery()
        th.Commit()
        Assert.Equal(0, CInt(New OleDbCommand("SELECT Count(*) FROM CAT_TIPOSMARCAS", cn).ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub IdentityGivesTheLastInsertedId()
        Dim cn = OpenDb("ped.mdb", "CREATE TABLE pedidos (id INTEGER PRIMARY KEY AUTOINCREMENT, cliente VARCHAR(20))")
        Exec(cn, "INSERT INTO pedidos (cliente) VALUES (?)", "uno")
        Exec(cn, "INSERT INTO pedidos (cliente) VALUES (?)", "dos")
        ' With the autoincrement starting at 1, two inserts leave the last id at 2. The trailing
        ' semicolon is accepted.
        Assert.Equal(2, CInt(New OleDbCommand("SELECT @@IDENTITY;", cn).ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub UpdateNamesItsColumnsThroughTheTableAsTheQuoteTotalsDo()
        Dim cn = OpenDb("tot.mdb", "CREATE TABLE complin (id_presupuesto INT, cantidad DOUBLE, bruto DOUBLE)", "INSERT INTO complin VALUES (7, 0, 0)")
        ' Columns in SET and WHERE may be qualified with the table name.
        Exec(cn, "UPDATE complin SET complin.cantidad = 2, complin.bruto = 150.5 WHERE complin.id_presupuesto = 7")
        Assert.Equal(150.5, CDbl(New OleDbCommand("SELECT bruto FROM complin WHERE cantidad = 2", cn).ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub DateLiteralsAndTopSelectAsJetDoes()
        Dim cn = OpenDb("cli.mdb", "CREATE TABLE Clientes (cod_cli INT, nom_cli VARCHAR(50), cif_cli VARCHAR(9), telf_cli VARCHAR(9), prov_cli VARCHAR(20), loc_cli VARCHAR(20), ban_cli INT, fecha DATE)")
        Dim cm = cn.CreateCommand()
        cm.CommandText = "INSERT INTO Clientes (cod_cli, nom_cli, ban_cli, fecha) VALUES (?, ?, ?, ?)"
        ' Dates: Beta 31 Jan, Alfa 1 Jan, Gamma 1 Feb, Delta 15 Jan. Only Delta has ban_cli 1.
        For Each c In {New Object() {1, "Beta", 0, #1/31/2024#}, New Object() {2, "Alfa", 0, #1/1/2024#},
                       New Object() {3, "Gamma", 0, #2/1/2024#}, New Object() {4, "Delta", 1, #1/15/2024#}}
            cm.Parameters.Clear()
            cm.Parameters.Add("@cod", OleDbType.Integer).Value = c(0)
            cm.Parameters.Add("@nom", OleDbType.VarChar).Value = c(1)
            cm.Parameters.Add("@ban", OleDbType.Integer).Value = c(2)
            cm.Parameters.Add("@fecha", OleDbType.Date).Value = c(3)
            cm.ExecuteNonQuery()
        Next
        ' As frmAgregarCliente builds it, FechaGenerica giving yyyy/MM/dd.
        Dim t = Fill(cn, "SELECT cod_cli, nom_cli, cif_cli, telf_cli, prov_cli, loc_cli, ban_cli FROM Clientes WHERE (fecha BETWEEN #" & "2024/01/01" & "# AND #" & "2024/01/31" & "# And ban_cli=0) ORDER BY nom_cli")
        ' BETWEEN includes both ends, so Alfa (1 Jan) and Beta (31 Jan) match. Gamma falls outside
        ' and Delta is excluded by ban_cli, and ordering by name gives Alfa, Beta.
        Assert.Equal({"Alfa", "Beta"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nom_cli"))).ToArray())
        ' The latest date is Gamma's 1 Feb, so TOP 1 returns code 3.
        Assert.Equal(3, New OleDbCommand("SELECT TOP 1 cod_cli FROM Clientes ORDER BY fecha DESC", cn).ExecuteScalar())
        ' Inside quotes the hashes are plain text, not a date literal. '#Gamma#' matches nothing
        ' and the row comes from cod_cli = 3.
        Assert.Equal(#2/1/2024#, Fill(cn, "SELECT * FROM Clientes WHERE nom_cli = '#Gamma#' OR cod_cli = 3").Rows(0)("fecha"))
    End Sub

    ' frmUsuarios' list: ORDER BY a name both tables have takes the select list's column, as in Jet.
    <Fact>
    Public Sub OrderByANameTwoTablesHaveTakesTheSelectedColumn()
        Dim cn = OpenDb("usu.mdb", "CREATE TABLE USUARIOS (ID INT, DESCRIPCION VARCHAR(50), ID_TIPO_USUARIO INT)", "CREATE TABLE TIPOS_USUARIOS (ID INT, DESCRIPCION VARCHAR(50))",
                        "INSERT INTO TIPOS_USUARIOS VALUES (1, 'B'), (2, 'A')", "INSERT INTO USUARIOS VALUES (1, 'ana', 1), (2, 'luis', 2)")
        ' Ordering by b's DESCRIPCION would give luis (A) before ana (B). The expected ana, luis
        ' shows that a's column is used.
        Dim t = Fill(cn, "select a.ID, a.DESCRIPCION, b.ID, b.DESCRIPCION 'DESCRIPCION_TIPO_USUARIO' from USUARIOS as a, TIPOS_USUARIOS as b where a.ID_TIPO_USUARIO = b.ID Order by DESCRIPCION ASC")
        Assert.Equal({"ana", "luis"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DESCRIPCION"))).ToArray())
    End Sub

    <Fact>
    Public Sub MissingTableIsAnOleDbException()
        Dim cn = OpenDb("vacia.mdb")
        Dim ex = Assert.Throws(Of OleDbException)(Sub() Fill(cn, "SELECT * FROM NO_BORRAR_Catalogos"))
        ' The error message names the missing table.
        Assert.Contains("NO_BORRAR_Catalogos", ex.Message)
        ' SQL that Jet itself refuses stays refused.
        Assert.Throws(Of OleDbException)(Sub() Exec(cn, "INSERT INTO paraulesconstants VALUES(`NULL`,@palabra)", "x"))
    End Sub

    <Fact>
    Public Sub MissingDatabaseFileFailsToOpen()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;data source=" & Path.Combine(_dir, "no.mdb"))
        Assert.Throws(Of OleDbException)(Sub() cn.Open())
        ' A failed open does not create the file.
        Assert.False(File.Exists(Path.Combine(_dir, "no.mdb")))
    End Sub

    ' The update steps of DL_ComprobarBBDD_pre: SELECT INTO, ALTER TABLE ADD with Jet types,
    ' ALTER COLUMN, ADD CONSTRAINT, and Jet's types read back.
    <Fact>
    Public Sub JetDdlKeepsJetTypes()
        Dim cn = OpenDb("lannerix.mdb", "CREATE TABLE NO_BORRAR_Catalogos (ID INT, Tarifa VARCHAR(20), Catalogo VARCHAR(20), Precio CURRENCY)",
                        "INSERT INTO NO_BORRAR_Catalogos VALUES (1, 'T1', 'C1', 10.25)")
        ' SELECT INTO reports the one copied row.
        Assert.Equal(1, Exec(cn, "SELECT * INTO [TCatalogos] FROM [NO_BORRAR_Catalogos]"))
        Exec(cn, "ALTER TABLE [TCatalogos] ADD CONSTRAINT [PK_TCatalogos] PRIMARY KEY(ID)")
        Exec(cn, "ALTER TABLE [TCatalogos] ADD [FechaUltActualizacion] [date] NULL")
        Exec(cn, "ALTER TABLE TCatalogos ADD DtoEsp YESNO")
        Exec(cn, "ALTER TABLE TCatalogos ADD COLUMN ID_MODELO LONG")
        Exec(cn, "ALTER TABLE [TCatalogos] ALTER COLUMN [Tarifa] text(255)")
        Dim cm = cn.CreateCommand()
        cm.Parameters.Add("@FECHA", OleDbType.Date).Value = #3/4/2024 10:30:00 AM#
        cm.CommandText = "Update [TCatalogos] set [FechaUltActualizacion]=?"
        cm.ExecuteNonQuery()
        Exec(cn, "UPDATE TCatalogos SET DtoEsp = True, ID_MODELO = 5")

        Dim row = Fill(cn, "SELECT * FROM TCatalogos").Rows(0)
        Assert.Equal(#3/4/2024 10:30:00 AM#, row("FechaUltActualizacion"))
        Assert.Equal(True, row("DtoEsp"))
        ' LONG reads back as an Integer, and CURRENCY reads back as the Decimal 10.25.
        Assert.IsType(Of Integer)(row("ID_MODELO"))
        Assert.Equal(10.25D, row("Precio"))
        ' The primary key added above makes a second row with ID 1 fail.
        Assert.Throws(Of OleDbException)(Sub() Exec(cn, "INSERT INTO TCatalogos (ID) VALUES (1)"))
        Assert.Throws(Of OleDbException)(Sub() Exec(cn, "ALTER TABLE [TCatalogos] ALTER COLUMN [NoHay] text(255)"))
        Exec(cn, "ALTER TABLE TCatalogos DROP COLUMN ID_MODELO")
        Dim cols = cn.GetOleDbSchemaTable(OleDbSchemaGuid.Columns, New Object() {Nothing, Nothing, "TCatalogos", Nothing})
        ' Added columns follow the original four in the order they were added, and the dropped
        ' ID_MODELO no longer appears.
        Assert.Equal({"ID", "Tarifa", "Catalogo", "Precio", "FechaUltActualizacion", "DtoEsp"},
                     cols.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("COLUMN_NAME"))).ToArray())
    End Sub

    <Fact>
    Public Sub JetFunctionsIsNullAndLen()
        Dim cn = OpenDb("comp.mdb", "CREATE TABLE composicion (id INT, id_ficharecurso INT, est VARCHAR(10))",
                        "INSERT INTO composicion VALUES (1, NULL, 'x')", "INSERT INTO composicion VALUES (2, 5, '')",
                        "INSERT INTO composicion VALUES (3, -1, NULL)")
        ' Row 1 (NULL) and row 3 (-1) are updated; row 2 (5) is not, giving 2.
        Assert.Equal(2, Exec(cn, "update composicion set id_ficharecurso=9 where id > 0 and(isnull(id_ficharecurso) or id_ficharecurso<=0)"))
        ' Only 'x' counts. Len('') is 0, and Len(NULL) yields NULL, which does not satisfy > 0.
        Assert.Equal(1, CInt(New OleDbCommand("SELECT Count(*) FROM composicion WHERE Len(est)>0", cn).ExecuteScalar()))
    End Sub

    <Fact>
    Public Sub TableInAnotherFileIsCountedAndDropped()
        ' The file is closed before the main connection reaches its table through the bracketed
        ' external-database prefix.
        Dim other = OpenDb("modelos.mdb", "CREATE TABLE ModeloSegmento (id INT)", "INSERT INTO ModeloSegmento VALUES (1)")
        other.Close()
        Dim cn = OpenDb("main.mdb")
        Dim MyBBDD01 = Path.Combine(_dir, "modelos.mdb")
        Dim SQL = "SELECT Count(*) FROM [MS Access;DATABASE=" & MyBBDD01 & "].[" & "ModeloSegmento" & "]"
        Assert.Equal(1, CInt(New OleDbCommand(SQL, cn).ExecuteScalar()))
        Exec(cn, "DROP TABLE [MS Access;DATABASE=" & MyBBDD01 & "].[" & "ModeloSegmento" & "]")
        ' Once the table is dropped from the other file, the same count query fails.
        Assert.Throws(Of OleDbException)(Function() New OleDbCommand(SQL, cn).ExecuteScalar())
    End Sub

    ' A dBase IV file: LUGNA C(10), PRECIO N(8,2), FECHA D, ACTIVO L; the second record deleted.
    Private Shared Function DbfFile() As Byte()
        Dim names = {"LUGNA", "PRECIO", "FECHA", "ACTIVO"}, lengths = {10, 8, 8, 1}, decimals = {0, 2, 0, 0}
        Dim records = {" " & "MADRID/".PadRight(10) & "12.50".PadLeft(8) & "20240115" & "T",
                       "*" & "SEVILLA".PadRight(10) & "3.00".PadLeft(8) & "20240101" & "F",
                       " " & "VALENCIA".PadRight(10) & Space(8) & Space(8) & "?"}
        Dim b As New List(Of Byte) From {3, 124, 1, 15}
        ' The record count, 3, includes the record marked deleted.
        b.AddRange(BitConverter.GetBytes(records.Length))
        ' Header length: a 32-byte header, 32 bytes per field descriptor and the &HD terminator,
        ' so 32 + 32 * 4 + 1 = 161.
        b.AddRange(BitConverter.GetBytes(CShort(32 + 32 * names.Length + 1)))
        ' Record length: one flag byte plus the field widths 10 + 8 + 8 + 1, giving 28.
        b.AddRange(BitConverter.GetBytes(CShort(1 + 10 + 8 + 8 + 1)))
        ' New Byte(16) holds 17 bytes, since VB gives the upper bound. So 4 + 4 + 2 + 2 + 17 + 1 +
        ' 2 fills the 32-byte header.
        b.AddRange(New Byte(16) {})
        b.Add(3)
        b.AddRange(New Byte(1) {})
        For i = 0 To names.Length - 1
            ' Each field descriptor is 11 name bytes, 1 type letter taken from "CNDL", 4 bytes,
            ' length, decimals and 14 bytes, 32 in all.
            b.AddRange(Text.Encoding.ASCII.GetBytes(names(i).PadRight(11, ChrW(0))))
            b.Add(CByte(AscW("CNDL"(i))))
            b.AddRange(New Byte(3) {})
            b.Add(CByte(lengths(i)))
            b.Add(CByte(decimals(i)))
            b.AddRange(New Byte(13) {})
        Next
        b.Add(&HD)
        ' Each record starts with its flag character, " " for live or "*" for deleted. The third
        ' record's blank number and date and its "?" logical read back as DBNull.
        For Each r In records
            b.AddRange(Text.Encoding.ASCII.GetBytes(r))
        Next
        b.Add(&H1A)
        Return b.ToArray()
    End Function

    <Fact>
    Public Sub DbaseFolderIsReadAndUpdatesAreWrittenToTheFile()
        File.WriteAllBytes(Path.Combine(_dir, "TMP.DBF"), DbfFile())
        ' As Exportar.Conexion builds it.
        Dim cs = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _dir & ";Extended Properties=dBase IV;User ID=Admin;Password=;Mode=ReadWrite;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:SFP=False"
        Dim cn As New OleDbConnection(cs)
        ' The folder is the data source, and the file TMP.DBF is reached as [\tmp.dbf] here and as
        ' tmp below. The deleted SEVILLA record is skipped, leaving 2 rows.
        Dim t = Fill(cn, "SELECT * FROM [\tmp.dbf] ORDER BY LUGNA")
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal({"MADRID/", "12.5", "2024-01-15", "True"}, {t.Rows(0)("LUGNA"), t.Rows(0)("PRECIO").ToString(), CDate(t.Rows(0)("FECHA")).ToString("yyyy-MM-dd"), t.Rows(0)("ACTIVO").ToString()})
        Assert.True(IsDBNull(t.Rows(1)("FECHA")) AndAlso IsDBNull(t.Rows(1)("ACTIVO")) AndAlso IsDBNull(t.Rows(1)("PRECIO")))

        cn.Open()
        Exec(cn, "UPDATE tmp SET PRECIO = ?, ACTIVO = ? WHERE LUGNA = 'VALENCIA'", 1234.5, False)
        cn.Close()
        Dim bytes = File.ReadAllBytes(Path.Combine(_dir, "TMP.DBF"))
        ' The two live records are read from offset 161. Writing the update rewrote the file
        ' without SEVILLA, and the record count at offset 4 drops from 3 to 2.
        Dim body = Text.Encoding.ASCII.GetString(bytes, 32 + 32 * 4 + 1, 2 * 28)
        ' Numbers are written right-aligned in 8 characters with 2 decimals, so 12.5 becomes "
        ' 12.50" and 1234.5 becomes " 1234.50". The blank date stays blank.
        Assert.Equal(" MADRID/      12.50" & "20240115" & "T" & " VALENCIA   1234.50" & Space(8) & "F", body)
        Assert.Equal(2, BitConverter.ToInt32(bytes, 4))
        ' A fresh connection rereads the file, and ACTIVO = False now matches only VALENCIA.
        Assert.Equal(1234.5, Fill(New OleDbConnection(cs), "SELECT PRECIO FROM tmp WHERE ACTIVO = False").Rows(0)(0))
    End Sub
End Class
