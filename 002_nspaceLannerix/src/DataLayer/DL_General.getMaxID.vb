' Shared data-access helpers that work out the next free number for a table column, a budget's
' temporary negative keys or its line ordering, and that build the global OLE DB connections the
' rest of the class uses. The numbering helpers run aggregate queries or scan rows and fall back
' to a fixed value when the result is null, non-numeric or an exception occurs. Every error is
' written to the log file through escribirFicheroLog. The shared connections gg_cnLanneRix,
' gg_cnIdiomas and gg_cnCatalogo are created here and opened on demand by whichever method needs
' them.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports AppGlobals

Namespace DataLayer
Partial Public Class DL_General

    ''' <summary>
    ''' Returns MAX(p_campo)+1, so a maximum of 41 gives 42; an empty table (DBNull), a blank or
    ''' non-numeric result, or any exception gives 1. The table and column names are concatenated
    ''' into the SQL text, so they must be valid identifiers.
    ''' </summary>
    Public Shared Function getMaxID(ByVal p_tabla As String, ByVal p_campo As String, ByVal p_conexion As OleDbConnection) As Integer
        Try
            If p_conexion.State = ConnectionState.Closed Then p_conexion.Open()

            Dim cmd As OleDbCommand = p_conexion.CreateCommand
            cmd.CommandText = "SELECT max( " & p_campo & ") from " & p_tabla
            Dim result As Object = cmd.ExecuteScalar

            ' The checks are ordered so CStr is never applied to DBNull or Nothing, since AndAlso
            ' short-circuits.
            If result IsNot DBNull.Value AndAlso result IsNot Nothing AndAlso CStr(result).Trim.Length > 0 AndAlso IsNumeric(result) Then
                Return CInt(result) + 1
            Else
                Return 1
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Same as getMaxID, but a negative maximum is clamped to 0, so the result is never below 1: a
    ''' maximum of -5 gives 1.
    ''' </summary>
    Public Shared Function getMaxID1(ByVal p_tabla As String, ByVal p_campo As String, ByVal p_conexion As OleDbConnection) As Integer
        Try
            If p_conexion.State = ConnectionState.Closed Then p_conexion.Open()

            Dim cmd As OleDbCommand = p_conexion.CreateCommand
            cmd.CommandText = "SELECT max(" & p_campo & ") from " & p_tabla
            Dim result As Object = cmd.ExecuteScalar

            If result IsNot DBNull.Value AndAlso result IsNot Nothing AndAlso CStr(result).Trim.Length > 0 AndAlso IsNumeric(result) Then
                If result < 0 Then result = 0
                Return CInt(result) + 1
            Else
                Return 1
            End If
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Looks for the lowest negative key value stored for the budget and returns one below it. With
    ''' values -2, 5 and -4, maxID goes from 0 to -4 and the result is -5; with no negative values
    ''' it stays 0 and the result is -1, which is also the error value.
    ''' </summary>
    Public Shared Function getMaxDecoentity(ByVal p_id_presupuesto As Integer) As Integer
        Dim maxID As Integer = 0
        Try
            Dim dsAux = New DataSet
            Dim daAux = New OleDbDataAdapter("select p_id_decoentity, p_xml_claves, p_xml_clave_valor from decocliente where p_id_presupuesto= " & p_id_presupuesto, gg_cnLanneRix)
            daAux.Fill(dsAux, "decoentity")
            Dim marcasSplit() As String
            For Each r As DataRow In dsAux.Tables("decoentity").Rows
                If Not IsDBNull(r("p_id_decoentity")) Then
                    ' The separator test is made on p_xml_claves, but the split is made on
                    ' p_xml_clave_valor, so a composite key is recognised by its key list, not by
                    ' its value.
                    If r("p_xml_claves").ToString.Contains("|") Then 'clave compuesta
                        marcasSplit = CStr(r("p_xml_clave_valor")).Split("|"c)
                        For Each valor As String In marcasSplit
                            If IsNumeric(valor) Then
                                ' Because maxID starts at 0, only values below zero can replace
                                ' it, so positive keys never affect the result.
                                If maxID > valor Then
                                    maxID = valor
                                End If
                            End If
                        Next
                    Else
                        If IsNumeric(r("p_xml_clave_valor")) AndAlso maxID > r("p_xml_clave_valor") Then
                            maxID = r("p_xml_clave_valor")
                        End If
                    End If
                End If
            Next
            Return maxID - 1
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Overload that works on rows the caller already has, not on a query. Each distinct non-empty
    ''' key value is seen once (arrIDs), and every numeric value at or below the current maxID
    ''' pushes maxID to one less than it. With "-1", "7", "-3": -1 becomes -2, 7 is ignored, then -3
    ''' gives -4, which is returned. With no such values the result is -1.
    ''' </summary>
    Public Shared Function getMaxDecoentity(ByVal p_id_presupuesto As Integer, ByVal p_datatable As DataTable) As Integer
        Dim maxID As Integer = -1
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand
            Dim arrIDs As New ArrayList
            Dim marcasSplit() As String
            For Each r As DataRow In p_datatable.Rows
                If Not IsDBNull(r("p_id_decoentity")) Then
                    Dim clavesList As New ArrayList
                    ' Here the composite-key test looks at the value itself, unlike the first
                    ' overload, which looks at p_xml_claves.
                    If r("p_xml_clave_valor").ToString.Contains("|") Then 'clave compuesta
                        marcasSplit = CStr(r("p_xml_clave_valor")).Split("|"c)
                        For Each valor As String In marcasSplit
                            If valor.Length > 0 Then
                                clavesList.Add(valor)
                            End If
                        Next
                    Else
                        If r("p_xml_clave_valor").ToString.Length > 0 Then
                            clavesList.Add(r("p_xml_clave_valor").ToString)
                        End If
                    End If
                    For Each valor As String In clavesList
                        If Not arrIDs.Contains(valor) Then
                            arrIDs.Add(valor)
                            If IsNumeric(valor) AndAlso maxID >= valor Then
                                maxID = valor - 1
                            End If
                        End If
                    Next
                End If
            Next
            Return maxID
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Adapter-based form of getMaxID: a DBNull maximum gives 1, otherwise maximum+1. The Catch has
    ''' no Return, so after an exception the function yields Integer's default of 0.
    ''' </summary>
    Public Shared Function getMaxID_OLD(ByVal tabla As String, ByVal campo As String, ByVal conexion As OleDbConnection) As Integer
        Try
            Dim dsAux = New DataSet
            Dim query = "Select max(" & campo & ") from " & tabla
            Dim daAux = New OleDbDataAdapter(query, conexion)
            daAux.Fill(dsAux)
            Dim maxID As String

            If dsAux.Tables(0).Rows.Item(0).Item(0) Is DBNull.Value Then
                maxID = CStr(1)
            Else
                maxID = CStr(dsAux.Tables(0).Rows.Item(0).Item(0) + 1)
            End If
            Return CInt(maxID)
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Next ordering number for a budget's lines, as maximum+1 (a maximum of 4 gives 5). An empty
    ''' result or an exception gives 1.
    ''' </summary>
    Public Shared Function getMaxOrdenacionLineas(ByVal p_id_presupuesto As Integer) As Integer
        Try
            Dim dsAux = New DataSet
            Dim query = "Select max(ordenacion) from decotrabajildvar where p_id_presupuesto= " & CStr(p_id_presupuesto)
            Dim daAux = New OleDbDataAdapter(query, gg_cnLanneRix)
            daAux.Fill(dsAux)
            Dim maxID As String

            If dsAux.Tables(0).Rows.Item(0).Item(0) Is DBNull.Value Then
                maxID = CStr(1)
            ElseIf dsAux.Tables(0).Rows.Item(0).Item(0) = -1 Then 'para no tener en cuenta las lineas eliminadas
                maxID = CStr(1)
            Else
                maxID = CStr(dsAux.Tables(0).Rows.Item(0).Item(0) + 1)
            End If
            Return CInt(maxID)
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Only builds the global connection object and does not open it. Methods such as
    ''' getMaxDecoentity open it when it is closed. The string holds two data source/password pairs,
    ''' and both passwords come from gg_passwordMDBDatosLannerix. False comes back only if the
    ''' constructor throws.
    ''' </summary>
    Public Shared Function conexionLanneRix() As Boolean
        Try
            gg_cnLanneRix = New OleDbConnection("Provider=" & gg_versionOffice & ";" & "data source=" & System.IO.Path.Combine(gg_rutaLannerix, gg_nombreMDBLannerix) & ";jet oledb:database password=" & gg_passwordMDBDatosLannerix & ";" & "data source=" & gg_rutaDatosLannerix & ";jet oledb:database password=" & gg_passwordMDBDatosLannerix & ";")
            Return True
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds, but does not open, the language database connection, with a single data source.
    ''' </summary>
    Public Shared Function conexionIdiomas() As Boolean
        Try
            gg_cnIdiomas = New OleDbConnection("Provider=" & gg_versionOffice & ";" & "data source=" & System.IO.Path.Combine(gg_rutaLannerix, gg_nombreMDBIdiomas) & ";jet oledb:database password=" & gg_passwordMDBIdiomas)
            Return True
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Keeps one shared catalog connection. It reuses the connection when it already points at the
    ''' same catalog and is open. Otherwise any existing connection is closed, disposed and rebuilt.
    ''' Callers must handle Nothing, which comes back for a blank name or any failure.
    ''' </summary>
    Public Shared Function Conexion(ByVal catalogo As String, Optional ByVal modo_lectura As Boolean = False) As OleDbConnection
        Try
            If catalogo.Trim.Length = 0 Then Return Nothing    'no puede ser un catalogo vacio
            ' DataSource is compared with the same plain concatenation of route and catalog name
            ' used below, so an open connection to the same catalog is found again. A closed one
            ' falls through and is rebuilt.
            If gg_cnCatalogo IsNot Nothing AndAlso (gg_cnCatalogo.DataSource = gg_rutaCatalogosLanneRix & catalogo And gg_cnCatalogo.State = ConnectionState.Open) Then
                'si ya esta abierta esa conexion
                Return gg_cnCatalogo
            ElseIf gg_cnCatalogo IsNot Nothing Then
                'si esta abierta la conexion pero con otra base de datos
                gg_cnCatalogo.Close()
                gg_cnCatalogo.Dispose()
                gg_cnCatalogo = Nothing
            End If

            ' Read mode pairs the catalog with the base MDB and its password. Otherwise the empty
            ' MDB is used. Both strings end with the catalog file as a second data source.
            If modo_lectura Then
                gg_cnCatalogo = New OleDbConnection("Provider=" & gg_versionOffice & ";" & "data source=" & System.IO.Path.Combine(gg_rutaLannerix, gg_nombreMDBBase) & ";jet oledb:database password=" & gg_passwordMDBBase & ";" & "data source=" & gg_rutaCatalogosLanneRix & catalogo & ";jet oledb:database password=" & gg_passwordMDBDatosLannerix & ";")
            Else
                gg_cnCatalogo = New OleDbConnection("Provider=" & gg_versionOffice & ";" & "data source=" & System.IO.Path.Combine(gg_rutaLannerix, gg_nombreMDBVacio) & ";jet oledb:database password=" & gg_passwordMDBVacia & ";" & "data source=" & gg_rutaCatalogosLanneRix & catalogo & ";jet oledb:database password=" & gg_passwordMDBDatosLannerix & ";")
            End If

            ' Unlike conexionLanneRix, this method opens the connection before returning it, so
            ' callers receive it ready to use.
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            Return gg_cnCatalogo
        Catch ex As Exception
            escribirFicheroLog("Error en: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            ' Besides logging, the user is shown an alert naming the catalog, with the exception
            ' text passed as detail.
            Msg("No se ha podido realizar la conexion con el catalogo " & catalogo & ".", "Atención", DL_General.botones.OKOnly, DL_General.iconos.Alerta, DL_General.tipoMsg.msgConCajaInfo, ex.ToString, 0, True)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
