' Checks the tariff and catalogue schema of an OleDb database and brings it up to date, then
' copies each catalogue's date into TCatalogos. Every private step takes the connection to change
' and tests a column or table through DL_UtilBBDD before running DDL. comprobarCatalogosTarifas
' works on the shared gg_cnLanneRix connection and writes FechaUltActualizacion, so that column
' must exist first; UpdateDecoImages adds it. Each method catches its own exceptions and passes
' its name plus the exception text to crearFicheroBBDDActualizada, so a failing step never stops
' the caller. Before each change, that routine is called with a label naming the change.
Option Strict Off
Imports System.Data.OleDb
Imports App.Text
Namespace DataLayer
Partial Public Class DL_ComprobarBBDD_pre

    ''' <summary>
    ''' For each row of TCatalogos, reads the catalogue's own table and stores its
    ''' FechaActualizacion in that row's FechaUltActualizacion.
    ''' </summary>
    Public Shared Sub comprobarCatalogosTarifas()
        Try

            Dim gi_ds As New DataSet
            Dim gi_da As OleDb.OleDbDataAdapter

            gi_da = New OleDb.OleDbDataAdapter("Select * from [TCatalogos]", gg_cnLanneRix)
            gi_da.Fill(gi_ds, "TCatalogos")

            ' Fill opens a closed connection and closes it again afterwards, so the connection is
            ' opened explicitly here before the command is executed.
            If gg_cnLanneRix.State = ConnectionState.Closed Then
                gg_cnLanneRix.Open()
            End If
            Dim gi_cm As OleDbCommand = gg_cnLanneRix.CreateCommand()

            For Each gi_dr As DataRow In gi_ds.Tables("TCatalogos").Rows
                Dim gi_dt As New DataSet
                ' The table name joins the row's two keys with an underscore and no brackets; for
                ' example, Tarifa "A" and Catalogo "B" read from table A_B.
                gi_da = New OleDb.OleDbDataAdapter("Select * from " & gi_dr("Tarifa") & "_" & gi_dr("Catalogo"), gg_cnLanneRix)
                gi_da.Fill(gi_dt, "TablaCatalogo")
                Dim li_numRegs As Integer = 0
                ' The same UPDATE runs once per row of the catalogue table, so the value left
                ' behind is the FechaActualizacion of the last row read. An empty catalogue table
                ' leaves the date unchanged.
                For li_m As Integer = li_numRegs To gi_dt.Tables("TablaCatalogo").Rows.Count - 1
                    ' OleDb binds ? markers by position, so the list is cleared each time to keep
                    ' exactly the values of this statement bound, in order.
                    gi_cm.Parameters.Clear()
                    gi_cm.Parameters.AddWithValue("FechaUltActualizacion", gi_dt.Tables("TablaCatalogo").Rows(li_m)("FechaActualizacion"))
                    gi_cm.Parameters.AddWithValue("Tarifa", gi_dr("Tarifa"))
                    gi_cm.Parameters.AddWithValue("Catalogo", gi_dr("Catalogo"))
                    gi_cm.CommandText = "Update [TCatalogos] set [FechaUltActualizacion]=? Where [Tarifa]=? And [Catalogo]=?"
                    gi_cm.ExecuteNonQuery()
                Next
            Next
        Catch gi_ex As Exception
            ' A failure in any catalogue ends the whole loop, so the catalogues after it are not
            ' updated.
            crearFicheroBBDDActualizada("comprobarCatalogosTarifas:" & gi_ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Upgrades TCatalogos in three independent checks: a rebuild, an added date column and a
    ''' rewrite of the stored images.
    ''' </summary>
    Private Shared Sub UpdateDecoImages(ByVal cn As OleDbConnection)
        Dim strSQL As String = "Select * FROM [TCatalogos]"
        Try
            If cn.State = ConnectionState.Closed Then
                cn.Open()
            End If
            Dim cmd As OleDbCommand = cn.CreateCommand()
            ' Not binds only to the first call, so the rebuild runs only when ID is missing and
            ' the FechaUltimaActualizacion column is present.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, "TCatalogos", "ID") _
                AndAlso DL_UtilBBDD.comprobarColumnasBBDD(cn, "TCatalogos", "FechaUltimaActualizacion") Then
                crearFicheroBBDDActualizada("crearTablaCatalogosBBDD")
                cmd.CommandText = "Drop Table [TCatalogos]"
                cmd.ExecuteNonQuery()

                ' Unlike the structure-only copy in CreateOrRebuildTables, this SELECT INTO copies
                ' the rows of NO_BORRAR_Catalogos as well as its columns.
                cmd.CommandText = "SELECT * INTO [TCatalogos] FROM [NO_BORRAR_Catalogos]" 'creacion de la tabla catalogos
                cmd.ExecuteNonQuery()

                ' SELECT INTO does not carry the key over, so the primary key on ID is added again
                ' here.
                cmd.CommandText = "ALTER TABLE [TCatalogos] ADD CONSTRAINT [PK_TCatalogos] PRIMARY KEY(ID)"
                cmd.ExecuteNonQuery()
            End If

            ' comprobarCatalogosTarifas writes this column, so it has to exist before that method
            ' runs.
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, "TCatalogos", "FechaUltActualizacion") Then
                crearFicheroBBDDActualizada("TCatalogos")
                cmd.CommandText = "ALTER TABLE [TCatalogos] ADD [FechaUltActualizacion] [date] NULL"
                cmd.ExecuteNonQuery()
            End If

            ' This runs on every call while the column exists, so the stored images are decoded
            ' and rewritten each time.
            If DL_UtilBBDD.comprobarColumnasBBDD(cn, "TCatalogos", "ImagenContenedor") Then
                crearFicheroBBDDActualizada("img_pixeles_TCatalogos")
                Dim dtImagenes As New DataTable
                Dim daImagenes As New OleDbDataAdapter("Select Tarifa, Catalogo, ImagenContenedor from [TCatalogos]", cn)
                daImagenes.Fill(dtImagenes)
                ' Each catalogue keeps its own image: every row is resized and saved on its own.
                For Each drImagen As DataRow In dtImagenes.Rows
                    Dim lo_imgContenedor = drImagen("ImagenContenedor")
                    ' Rows with a null image are skipped and keep their stored value.
                    If lo_imgContenedor IsNot Nothing AndAlso Not lo_imgContenedor Is DBNull.Value Then
                        Dim bytes As Byte() = CType(lo_imgContenedor, Byte())
                        Dim moStream As New System.IO.MemoryStream
                        Dim msTemp As New System.IO.MemoryStream(bytes)
                        Dim imgImagenContenedor As Image = New Bitmap(msTemp)
                        ' The image is reduced through DL_General with the arguments 250, 135 and
                        ' 72, then written back as BMP bytes.
                        imgImagenContenedor = DL_General.redimensionarImagenContenedor(imgImagenContenedor, 250, 135, 72)
                        imgImagenContenedor.Save(moStream, Imaging.ImageFormat.Bmp)
                        bytes = moStream.ToArray()
                        cmd.Parameters.Clear()
                        ' The parameters are added in the same order as the ? markers: image,
                        ' Tarifa, Catalogo. The binary parameter's size is the length of the new
                        ' byte array.
                        cmd.Parameters.Add(New OleDbParameter("ImagenContenedor", OleDbType.LongVarBinary, bytes.Length)).Value = bytes
                        cmd.Parameters.AddWithValue("Tarifa", drImagen("Tarifa"))
                        cmd.Parameters.AddWithValue("Catalogo", drImagen("Catalogo"))
                        cmd.CommandText = "Update [TCatalogos] set ImagenContenedor = ? Where [Tarifa]=? And [Catalogo]=?"
                        cmd.ExecuteNonQuery()
                    End If
                Next
            End If

        Catch ex As Exception
            crearFicheroBBDDActualizada("crearTablaCatalogosBBDD:" & ex.ToString)
        End Try

    End Sub

#Region "Catalogos"
    ''' <summary>
    ''' Creates the ART_COR_BONIF_1_1 table if it is missing. Otherwise it rebuilds TCatalogos when
    ''' that table has no Catalogo column. CurrentCommand is a shared field that is reassigned here.
    ''' </summary>
    Private Shared Sub CreateOrRebuildTables(ByVal cn As OleDbConnection)
        Dim strSQL As String = ""
        Dim tablaCat As String
        Try
            tablaCat = "ART_COR_BONIF_1_1"
            ' The Catalogo check sits in the Else branch, so it runs only when ART_COR_BONIF_1_1
            ' already exists.
            If Not DL_UtilBBDD.comprobarTablasBBDD(cn, tablaCat) Then
                crearFicheroBBDDActualizada("crearTablaArticulosCatalogosBBDD")
                strSQL = "Create table " & tablaCat & " (ID int not null constraint PK_ART_COR_BONIF_1_1 primary key,CodArt text(11) null,DesArt text(50) null,CostArt double null)"
                CurrentCommand = cn.CreateCommand
                CurrentCommand.CommandText = strSQL
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                CurrentCommand.ExecuteNonQuery()
            Else
                If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, "TCatalogos", "Catalogo") Then
                    crearFicheroBBDDActualizada("crearTablaArticulosCatalogosBBDD:ART_COR_BONIF_1_1")
                    CurrentCommand = cn.CreateCommand()
                    If cn.State = ConnectionState.Closed Then
                        cn.Open()
                    End If

                    strSQL = "Drop table [TCatalogos]"
                    CurrentCommand.CommandText = strSQL
                    CurrentCommand.ExecuteNonQuery()

                    ' WHERE 1=0 matches no row, so only the columns of NO_BORRAR_Catalogos are
                    ' copied and the table starts empty.
                    strSQL = "SELECT * INTO [TCatalogos] FROM [NO_BORRAR_Catalogos] WHERE 1=0" 'creacion de la tabla catalogos
                    CurrentCommand.CommandText = strSQL
                    CurrentCommand.ExecuteNonQuery()

                    Dim ds As New DataSet
                    ' The template rows are read through gg_cnLanneRix, not through the cn
                    ' parameter that receives the inserts.
                    Dim da As New OleDbDataAdapter("Select * from [NO_BORRAR_Catalogos]", gg_cnLanneRix)
                    da.Fill(ds, "NO_BORRAR_Catalogos")

                    ' Only Tarifa and Catalogo are copied into the new table. Its other columns
                    ' are left for later steps or stay empty.
                    For Each dr As DataRow In ds.Tables("NO_BORRAR_Catalogos").Rows
                        CurrentCommand.Parameters.Clear()
                        CurrentCommand.Parameters.AddWithValue("Tarifa", dr("Tarifa"))
                        CurrentCommand.Parameters.AddWithValue("Catalogo", dr("Catalogo"))
                        CurrentCommand.CommandText = "Insert into [TCatalogos] (Tarifa,Catalogo) VALUES(?,?)"
                        CurrentCommand.ExecuteNonQuery()
                    Next
                    CurrentCommand.Parameters.Clear()
                End If
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada("crearTablaArticulosCatalogosBBDD:" & ex.ToString)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Each column is added in its own Try block with its own label, so a failure while adding
    ''' FechaAlta still lets Observaciones be added.
    ''' </summary>
    Private Shared Sub AddMissingColumns(ByVal cn As OleDbConnection)
        Dim strSQL As String = ""
        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, "TTarifas", "FechaAlta") Then
                crearFicheroBBDDActualizada("TTarifas_FechaAlta")
                strSQL = "ALTER TABLE [TTarifas] ADD [FechaAlta] [date] NULL"
                CurrentCommand = cn.CreateCommand()
                CurrentCommand.CommandText = strSQL
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada("AddMissingColumns:" & ex.ToString)
        End Try

        Try
            If Not DL_UtilBBDD.comprobarColumnasBBDD(cn, "TArticulos", "Observaciones") Then
                crearFicheroBBDDActualizada("TArticulos_Observaciones")
                strSQL = "ALTER TABLE [TArticulos] ADD [Observaciones] text(255) NULL"
                CurrentCommand = cn.CreateCommand()
                CurrentCommand.CommandText = strSQL
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada("AddMissingColumns2:" & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Runs whenever TArticulos has a Descripcion column, so the column is altered to text(255) on
    ''' every call, not just once.
    ''' </summary>
    Private Shared Sub AddOptionalColumn(ByVal cn As OleDbConnection)
        Dim strSQL As String = ""
        Try
            If DL_UtilBBDD.comprobarColumnasBBDD(cn, "TArticulos", "Descripcion") Then
                crearFicheroBBDDActualizada("TArticulos_Descripcion")
                strSQL = "ALTER TABLE [TArticulos] ALTER COLUMN [Descripcion] text(255)"
                CurrentCommand = cn.CreateCommand()
                CurrentCommand.CommandText = strSQL
                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If
                CurrentCommand.ExecuteNonQuery()
            End If
        Catch ex As Exception
            crearFicheroBBDDActualizada("AddOptionalColumn:" & ex.ToString)
        End Try

    End Sub

End Class
End Namespace
