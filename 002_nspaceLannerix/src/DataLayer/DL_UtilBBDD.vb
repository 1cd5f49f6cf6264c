Imports System.IO
Imports System.Data.OleDb

Namespace DataLayer
Public Class DL_UtilBBDD

#Region "COMPROBAR TABLAS"
    ''' <summary>
    ''' Comprueban si existen las tablas
    ''' </summary>
    ''' <param name="p_cn"></param>
    ''' <param name="p_nombre_tabla"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function comprobarTablasBBDD(ByVal p_cn As OleDbConnection, ByVal p_nombre_tabla As String) As Boolean

        Try
            Dim da As OleDbDataAdapter
            Dim ds As New DataSet

            Try
                ' Existence is tested by running the query: any error, such as an unknown table,
                ' makes it return False. The name goes into the SQL text unquoted, so it must be a
                ' plain table name.
                da = New OleDbDataAdapter("SELECT * FROM " + p_nombre_tabla, p_cn)
                da.Fill(ds, "datos")
            Catch ex As Exception
                Return False
            End Try
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function
#End Region

#Region "COMPROBAR COLUMNAS"
    ''' <summary>
    ''' Comprueban si existen las columnas
    ''' </summary>
    ''' <param name="p_cn"></param>
    ''' <param name="p_nombre_tabla"></param>
    ''' <param name="p_columna"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function comprobarColumnasBBDD(ByVal p_cn As OleDbConnection, ByVal p_nombre_tabla As String, ByVal p_columna As String) As Boolean

        Try
            Dim da As OleDbDataAdapter
            Dim ds As New DataSet

            Try
                ' This tests a column in the same way. The query fails when the column is not in
                ' the table, and both names are inserted as given.
                da = New OleDbDataAdapter("SELECT " & p_columna & " FROM " + p_nombre_tabla, p_cn)
                da.Fill(ds, "datos")
            Catch ex As Exception
                Return False
            End Try
            Return True

        Catch ex As Exception
            ' This is only reached if something outside the inner Try fails. The inner Catch
            ' returns False without logging.
            DL_General.escribirFicheroLog("comprobarColumnasBBDD :" & ex.TargetSite.Name & " - " & ex.ToString)
            Return False

        End Try

    End Function
#End Region

#Region "RENOMBRAR TABLAS Y/O COLUMNAS"
    ''' <summary>
    ''' Renombrar una tabla de la BBDD
    ''' </summary>
    ''' <param name="p_tabla_old">Nombre actual</param>
    ''' <param name="p_tabla_new">Nuevo nombre</param>
    ''' <remarks>
    ''' En este caso lo hemos utilizado para renombrar la tabla principales/familia, composiciones/composicion
    ''' y lineas/linea debido a que en SQL se ponía linea por lo que había que acordarse siempre 
    ''' de ponerlo así y en Access se pone líneas.
    ''' </remarks>
    Public Shared Sub RenombrarTabla(ByVal p_tabla_old As String, ByVal p_tabla_new As String)

        ' Every error is swallowed, including a missing table or a name already in use, so callers
        ' cannot tell whether the rename happened.
        Try
            Dim DatabaseEngine As New DAO.DBEngine
            Dim WorkingDatabase As DAO.Database
            Dim TabDef As DAO.TableDef

            ' These engine settings are applied before OpenDatabase so that the open uses this
            ' workgroup file and user.
            DatabaseEngine.SystemDB = Path.Combine(gg_rutaLannerix, "Lannerix.mdw") 'Ruta personalizada
            DatabaseEngine.DefaultUser = "admin"
            DatabaseEngine.DefaultPassword = ""

            WorkingDatabase = DatabaseEngine.OpenDatabase(Path.Combine(gg_rutaDatosLannerix, "data.mdb"))

            Try
                TabDef = WorkingDatabase.TableDefs(p_tabla_old)
                TabDef.Name = p_tabla_new
                TabDef = Nothing
            Finally
                WorkingDatabase.Close()
            End Try
            WorkingDatabase = Nothing
        Catch ex As Exception
        End Try

        'http://www.tek-tips.com/viewthread.cfm?qid=1512206
    End Sub

    ''' <summary>
    ''' Renombrar una columna de una tabla de la BBDD
    ''' </summary>
    ''' <param name="strTableName">Tabla donde se encuentra la columna</param>
    ''' <param name="strFieldFrom">Nombre actual de la columna</param>
    ''' <param name="strFieldTo">Nuevo nombre de la columna</param>
    ''' <remarks></remarks>
    Public Shared Sub RenombrarColumnaTabla(ByVal strTableName As String, ByVal strFieldFrom As String, ByVal strFieldTo As String)
        Try
            Dim DatabaseEngine As New DAO.DBEngine
            Dim WorkingDatabase As DAO.Database
            Dim TabDef As DAO.TableDef
            Dim ColumnToChange As DAO.Field

            DatabaseEngine.SystemDB = Path.Combine(gg_rutaLannerix, "Lannerix.mdw") 'Ruta personalizada
            DatabaseEngine.DefaultUser = "Admin"
            DatabaseEngine.DefaultPassword = "Admin"

            WorkingDatabase = DatabaseEngine.OpenDatabase(Path.Combine(gg_rutaDatosLannerix, "LannerixData.mdb"))

            Try
                TabDef = WorkingDatabase.TableDefs(strTableName)
                ' Fields throws when the column does not exist, which lands in the empty Catch and
                ' leaves the table unchanged.
                ColumnToChange = TabDef.Fields(strFieldFrom)
                ColumnToChange.Name = strFieldTo
                ColumnToChange = Nothing
                TabDef = Nothing
            Finally
                WorkingDatabase.Close()
            End Try
            WorkingDatabase = Nothing
        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
End Namespace
