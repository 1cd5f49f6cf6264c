' Reads a catalog entity's parameter string and stored files from the shared OleDb connection
' gg_cnCatalogo, and turns them into query text and caption strings for the form. The two file
' methods open gg_cnCatalogo if needed; recuperarParametros does not, so it relies on the
' connection already being open. Both file methods write decompressed blobs into
' gg_rutaTmpLanneRix, creating the folder on demand. The Accept handler reads shared form state
' (_currentEntity, g_opcion, g_ref, _budgetId) to pick a save routine, and closes g_catalogoDLS
' afterwards.
Imports System.IO
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports DataLayer


Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form


    ''' <summary>
    ''' Returns a select list built from the entity's semicolon-separated parameters, and passes
    ''' back a second string in p_valor_para made from its TipoCat, tipo_Catalogo and valor_para
    ''' entries. If the query fails, the Catch returns the list as built so far.
    ''' </summary>
    Public Function recuperarParametros(ByVal p_ide_entidad As Integer, ByRef p_valor_para As String) As String
        Dim sql As String = "select TipoCat,TipoCampo1,TipoCampo2,TipoCampo3,valor_para" & vbCrLf
        Dim sql2 As String = "select "
        Dim sql3 As String = "select "
        Dim sql4 As String = AppGlobals.LabelTexts.Ⴍ(741581137)

        ' Default kept when parametros is null, empty or blank, or when an error happens before
        ' the final assignment.
        p_valor_para = "Registro"
        Try
            Dim cm As OleDbCommand = gg_cnCatalogo.CreateCommand
            cm.CommandText = "select parametros from lannerix.catalogos where ide_entidad = " & p_ide_entidad
            Dim z As Object
            z = cm.ExecuteScalar
            If Not IsDBNull(z) Then
                If Not z Is Nothing Then
                    If z.ToString.Trim.Length > 0 Then
                        Dim p As String()
                        ' For example "TipoCat=A;valor_para=B" gives the segments "TipoCat=A" and
                        ' "valor_para=B". A trailing semicolon produces an empty segment, which
                        ' the length check below skips.
                        p = z.ToString.Split(";")
                        Dim s As String
                        For Each s In p
                            ' Segments starting with Registro (after trimming) are left out of
                            ' both outputs.
                            If s.Trim.StartsWith("Registro") Then Continue For
                            If s.Trim.Length <> 0 Then
                                ' Each kept segment is added as a quoted literal. With the
                                ' example, sql ends with ",'TipoCat=A','valor_para=B'".
                                sql &= ",'" & s & "'"
                                ' "TipoCat=A" becomes "TipoCat':A". The prefix checks below run on
                                ' this untrimmed text, so a segment with leading spaces is still
                                ' added to sql but sets none of the three parts.
                                Dim q As String = s.Replace("=", "':")
                                ' Each match replaces the part outright, so if a key appears twice
                                ' the last segment wins. Here the result is "TipoCat=':A".
                                If q.StartsWith("TipoCat") Then sql2 = q.Replace("TipoCat", "TipoCat=")
                                If q.StartsWith("tipo_Catalogo") Then sql3 = q.Replace("tipo_Catalogo", AppGlobals.TitleTexts.Ⴍ(741581151))

                                If q.StartsWith("valor_para") Then sql4 = q.Replace("valor_para", "Registro")

                            End If
                        Next
                        ' Parts with no matching segment keep their initial value. sql2 and sql3
                        ' start as "select ", and sql4 starts as its lookup text.
                        p_valor_para = sql2 & "," & sql3 & "," & sql4
                    End If
                End If
            End If
            Return IIf(sql.Trim.Length > 0, sql, AppGlobals.QueryTexts.Ⴍ(741581135))
        Catch ex As Exception
            Return sql
        End Try

    End Function

    ''' <summary>
    ''' Extracts two stored files for the entity into the temp folder and reads three values from
    ''' the second one through GetSize. It then sets the three caption outputs from those values, or
    ''' from p_orden when p_orden has text. Note that index 1 feeds p_capt_desc and index 2 feeds
    ''' p_capt_cantidad. Any exception is swallowed, leaving unassigned outputs unchanged.
    ''' </summary>
    Private Sub LoadLanneRixData(ByVal p_ide_entidad As Integer, _
    ByVal p_orden As String, ByRef p_capt_orden As String, _
    ByRef p_capt_cantidad As String, ByRef p_capt_desc As String)

        Dim adp As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim numArchivos As Integer = 0
        Dim numDatos As Integer = 0
        Dim valores As String = AppGlobals.QueryTexts.Ⴍ(741581339)
        Dim contenido As Byte()
        Dim dsArchivo As DataSet
        Dim dsDatos As DataSet
        Dim fsArchivo As FileStream
        Dim fsDatos As FileStream
        Dim nombreArchivo As String
        Dim nombreDatos As String
        Dim rutaDatos As String
        Dim longitud As Integer
        Dim partesValores As String()
        Dim partesOrden As String()
        Dim partes As String()

        Try
            If gg_cnCatalogo.State <> ConnectionState.Open Then gg_cnCatalogo.Open()

            cmd = New OleDbCommand(AppGlobals.QueryTexts.Ⴍ(741581732) & p_ide_entidad & AppStrings.MiscTexts.cbq(741581738), gg_cnCatalogo)
            ' ExecuteScalar is converted to Integer. A null result throws, and the empty Catch
            ' ends the method.
            numArchivos = cmd.ExecuteScalar
            cmd = New OleDbCommand(AppGlobals.LabelTexts.Ⴍ(741581410) & p_ide_entidad & AppGlobals.CaptionTexts.Ⴍ(741581405), gg_cnCatalogo)
            numDatos = cmd.ExecuteScalar

            ' Both counts must be positive. Otherwise valores comes from a default lookup instead
            ' of from the files.
            If numArchivos > 0 And numDatos > 0 Then
                If Not Directory.Exists(gg_rutaTmpLanneRix) Then Directory.CreateDirectory(gg_rutaTmpLanneRix)

                nombreArchivo = Nothing
                dsArchivo = New DataSet
                adp = New OleDbDataAdapter(AppGlobals.CaptionTexts.Ⴍ(741581715) & p_ide_entidad & AppGlobals.PromptTexts.Ⴍ(741581733), gg_cnCatalogo)
                adp.Fill(dsArchivo, AppGlobals.QueryTexts.Ⴍ(741581336))
                ' The stored bytes are decompressed first. When descomprimir yields Nothing, the
                ' raw column bytes are written as they are.
                contenido = descomprimir(dsArchivo.Tables(AppGlobals.TitleTexts.Ⴍ(741581805)).Rows(0)(AppGlobals.QueryTexts.Ⴍ(741581337)))
                If contenido Is Nothing Then contenido = dsArchivo.Tables(AppStrings.SqlTexts.Ⴍ(741581700)).Rows(0)(AppGlobals.LabelTexts.Ⴍ(741581411))
                fsArchivo = File.Create(gg_rutaTmpLanneRix & dsArchivo.Tables(AppStrings.SqlTexts.Ⴍ(741581700)).Rows(0)(AppGlobals.LabelTexts.Ⴍ(741581685)))
                nombreArchivo = dsArchivo.Tables(AppGlobals.ErrorTexts.Ⴍ(741581747)).Rows(0)(AppGlobals.TitleTexts.Ⴍ(741581691))
                fsArchivo.Write(contenido, 0, contenido.Length)
                fsArchivo.Close()

                nombreDatos = Nothing
                adp = New OleDbDataAdapter(AppGlobals.QueryTexts.Ⴍ(741581379) & p_ide_entidad & AppStrings.MiscTexts.cbq(741581422), gg_cnCatalogo)
                dsDatos = New DataSet
                adp.Fill(dsDatos, AppStrings.ConfigTexts.Ⴍ(741581756))
                contenido = descomprimir(dsDatos.Tables(AppStrings.MiscTexts.cbq(741581423)).Rows(0)(AppStrings.ConfigTexts.Ⴍ(741581438)))
                If contenido Is Nothing Then contenido = dsDatos.Tables(AppGlobals.CaptionTexts.Ⴍ(741581712)).Rows(0)(AppGlobals.PromptTexts.Ⴍ(741581381))
                fsDatos = File.Create(gg_rutaTmpLanneRix & dsDatos.Tables(AppGlobals.CaptionTexts.Ⴍ(741581712)).Rows(0)(AppGlobals.PromptTexts.Ⴍ(741581649)))
                nombreDatos = dsDatos.Tables(AppGlobals.QueryTexts.Ⴍ(741581407)).Rows(0)(AppStrings.MiscTexts.cbq(741581129))
                fsDatos.Write(contenido, 0, contenido.Length)
                fsDatos.Close()

                longitud = 0
                ' Builds the path of the second file minus a trailing suffix. The character count
                ' removed is the length of a lookup string.
                rutaDatos = gg_rutaTmpLanneRix & Strings.Left(dsDatos.Tables(AppGlobals.LabelTexts.Ⴍ(741581438)).Rows(0)(AppGlobals.CaptionTexts.Ⴍ(741581672)), Len(dsDatos.Tables(AppGlobals.MessageTexts.Ⴍ(741581717)).Rows(0)(AppGlobals.ErrorTexts.Ⴍ(741581583))) - Len(AppGlobals.ErrorTexts.Ⴍ(741581349)))
                ' The first call returns an unmanaged ANSI string that becomes valores.
                valores = Marshal.PtrToStringAnsi(GetSize(rutaDatos, longitud, 0))
                ' A second call, passing 1, is made only when longitud is nonzero after the first
                ' call.
                If longitud <> 0 Then
                    GetSize(rutaDatos, longitud, 1)
                End If
                ' Keeps the Split below from running on Nothing.
                If valores = Nothing Then valores = AppGlobals.PromptTexts.Ⴍ(741581318)
                ' Temporary copies are removed once valores has been read.
                File.Delete(gg_rutaTmpLanneRix & nombreArchivo)
                File.Delete(gg_rutaTmpLanneRix & nombreDatos)
            Else
                valores = AppGlobals.TitleTexts.Ⴍ(741581750)
            End If

            ' When p_orden has text, it overrides the file values. Each segment that is greater
            ' than zero becomes the caption; otherwise a fixed label is used.
            If p_orden.Trim.Length > 0 Then
                partesOrden = p_orden.Split("|")
                partesValores = valores.Split("|")

                ' The string is compared to a number. A non-numeric segment throws, and fewer than
                ' three segments throws on the index; either way the remaining outputs stay
                ' unassigned. Numeric values are rounded to three decimals, so "1.23456" becomes
                ' 1.235 once cambioSeparadorDec has adjusted the separator.
                If partesOrden(0) > 0 Then
                    p_capt_orden = partesOrden(0)
                    If IsNumeric(p_capt_orden) Then
                        p_capt_orden = Math.Round(DL_General.cambioSeparadorDec(p_capt_orden), 3)
                    End If
                Else
                    p_capt_orden = "_____"
                End If
                If partesOrden(1) > 0 Then
                    p_capt_desc = partesOrden(1)
                    If IsNumeric(p_capt_desc) Then
                        p_capt_desc = Math.Round(DL_General.cambioSeparadorDec(p_capt_desc), 3)
                    End If
                Else
                    p_capt_desc = "Descripción"
                End If
                If partesOrden(2) > 0 Then
                    p_capt_cantidad = partesOrden(2)
                    If IsNumeric(p_capt_cantidad) Then
                        p_capt_cantidad = Math.Round(DL_General.cambioSeparadorDec(p_capt_cantidad), 3)
                    End If
                Else
                    p_capt_cantidad = "Cantidad"
                End If
                ' Leaves before valores is used, so captions come only from p_orden.
                Return
            End If

            ' valores must have at least three pipe-separated parts. Otherwise the index throws
            ' and later outputs are left unset.
            partes = valores.Split("|")
            p_capt_orden = partes(0)
            If IsNumeric(p_capt_orden) Then
                p_capt_orden = Math.Round(DL_General.cambioSeparadorDec(p_capt_orden), 3)
            End If
            p_capt_desc = partes(1)
            If IsNumeric(p_capt_desc) Then
                p_capt_desc = Math.Round(DL_General.cambioSeparadorDec(p_capt_desc), 3)
            End If
            p_capt_cantidad = partes(2)
            If IsNumeric(p_capt_cantidad) Then
                p_capt_cantidad = Math.Round(DL_General.cambioSeparadorDec(p_capt_cantidad), 3)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Extracts the stored file for the entity and reference p_ref into the temp folder. It returns
    ''' True with p_nombre_archivo set when the file exists, and False when nothing matches or
    ''' anything fails. On success the file is left in the folder.
    ''' </summary>
    Private Function TryExtractFile(ByVal p_ide_entidad As Integer, ByVal p_orden As String, ByRef p_ref As String, ByRef p_nombre_archivo As String) As Boolean
        Dim adp As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim cantidad As Integer = 0
        Dim contenido As Byte()
        Dim ds As DataSet
        Dim fs As FileStream

        Try
            If gg_cnCatalogo.State <> ConnectionState.Open Then gg_cnCatalogo.Open()

            ' Single quotes in p_ref are doubled so the reference stays inside its SQL string
            ' literal.
            cmd = New OleDbCommand(AppStrings.SqlTexts.Ⴍ(741581382) & p_ide_entidad & AppStrings.ConfigTexts.Ⴍ(741581409) & Replace(p_ref, "'", "''") & AppGlobals.MessageTexts.Ⴍ(741581127), gg_cnCatalogo)
            cantidad = cmd.ExecuteScalar

            If cantidad > 0 Then
                If Not Directory.Exists(gg_rutaTmpLanneRix) Then Directory.CreateDirectory(gg_rutaTmpLanneRix)

                ds = New DataSet
                adp = New OleDbDataAdapter(AppStrings.MiscTexts.cbq(741581392) & p_ide_entidad & AppGlobals.QueryTexts.Ⴍ(741581334) & Replace(p_ref, "'", "''") & AppGlobals.CaptionTexts.Ⴍ(741581089), gg_cnCatalogo)
                adp.Fill(ds, AppStrings.ConfigTexts.Ⴍ(741581727))
                contenido = descomprimir(ds.Tables(AppStrings.MiscTexts.cbq(741581393)).Rows(0)(AppStrings.ConfigTexts.Ⴍ(741581438)))
                If contenido Is Nothing Then contenido = ds.Tables(AppGlobals.CaptionTexts.Ⴍ(741581719)).Rows(0)(AppGlobals.PromptTexts.Ⴍ(741581381))
                fs = File.Create(gg_rutaTmpLanneRix & ds.Tables(AppGlobals.CaptionTexts.Ⴍ(741581719)).Rows(0)(AppGlobals.PromptTexts.Ⴍ(741581649)))
                p_nombre_archivo = ds.Tables(AppStrings.ConfigTexts.Ⴍ(741581727)).Rows(0)(AppStrings.SqlTexts.Ⴍ(741581654))
                ' Keeps the name up to a marker. If the marker is absent, IndexOf returns -1,
                ' Substring throws, and the Catch removes the file created just above.
                p_nombre_archivo = p_nombre_archivo.Substring(0, p_nombre_archivo.IndexOf(AppGlobals.ErrorTexts.Ⴍ(741581053)))
                ' Writing happens after the name is resolved, so a failed name leaves only an
                ' empty file, which is then deleted.
                fs.Write(contenido, 0, contenido.Length)
                fs.Close()

                Return True
            End If

            Return False
        Catch ex As Exception
            ' Closes and deletes a partly written file so a failed extraction leaves nothing in
            ' the temp folder.
            If fs IsNot Nothing Then
                fs.Close()
                File.Delete(fs.Name)
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Repaints the tab control. Errors are ignored.
    ''' </summary>
    Private Sub OnRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            MainTabs.Refresh()
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Chooses a noun for the prompts from the current entity's kind and active flag. It then asks
    ''' the user and runs the matching save or load routine. The branch depends on whether this is a
    ''' new record for the same code and whether a budget id is set.
    ''' </summary>
    Private Sub OnAcceptClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sTexto As String = AppGlobals.TitleTexts.Ⴍ(741581151)
        Dim ventana As Lannerix.Lannerix = Nothing
        Try
            If _currentEntity.Kind = AppGlobals.TitleTexts.Ⴍ(741581137) Then
                sTexto = DL_General.traducir("producto")
            ElseIf _currentEntity.Kind = AppGlobals.TitleTexts.Ⴍ(741581753) Then
                If Not _currentEntity.Active Then
                    sTexto = DL_General.traducir("actividad y producto")
                End If
            End If

            ' Lowercased because the noun is inserted into the middle of prompt sentences.
            sTexto = sTexto.ToLower()
            ' And does not short-circuit, so g_ref and the entity code are trimmed even when
            ' g_opcion differs. A Nothing in either lands in the Catch. The comparison ignores
            ' case, so "ab1 " matches "AB1".
            If g_opcion = "Nuevo" And g_ref.Trim.ToUpper = _currentEntity.Code.Trim.ToUpper Then
                If DL_General.Msg("¿Desea nombrar al " & sTexto & " ?", "Define el nombre de captura para el producto", DL_General.botones.YesNo, DL_General.iconos.AñadirAlPre, DL_General.tipoMsg.msgGeneral, AppGlobals.QueryTexts.Ⴍ(741581135), 0, True) _
                   = Mensaje.respuesta.si Then
                    If _currentEntity.Kind = AppGlobals.QueryTexts.Ⴍ(741581265) Then
                        SaveCurrentRow()
                    ElseIf _currentEntity.Kind = AppStrings.ConfigTexts.Ⴍ(741581700) Then
                        SaveAndRegroupRows()
                    End If


                End If
            Else
                ' With no budget id (-1), the user only sees instructions. The Return skips the
                ' Conexion call below.
                If _budgetId = -1 Then
                    DL_General.Msg("Para añadir una descripción de captura, a un " & sTexto & " es necesario abrir el catalogo, dar click en ella y posteriormente en nuevo(+) ", AppGlobals.QueryTexts.Ⴍ(741581130), DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, AppGlobals.ErrorTexts.Ⴍ(741581146), 0, True)
                    Return
                Else
                    If DL_General.Msg("¿Para añadir un nombre de captura al " & sTexto & " ?", "Define el nombre de captura para el producto", DL_General.botones.YesNo, DL_General.iconos.AñadirAlPre, DL_General.tipoMsg.msgGeneral, AppGlobals.QueryTexts.Ⴍ(741581135), 0, True) _
                      = Mensaje.respuesta.si Then
                        ' An active entity of this kind loads catalog rows, while an inactive one
                        ' creates a sub-entity.
                        If _currentEntity.Kind = AppGlobals.MessageTexts.Ⴍ(741581301) Then
                            SaveCatalogDetails()
                        ElseIf _currentEntity.Kind = AppGlobals.TitleTexts.Ⴍ(741581753) Then
                            If _currentEntity.Active Then
                                LoadCatalogRows()
                            Else
                                NuevaSubEntidad_DLPROAUX()
                            End If

                        End If


                    End If
                End If

            End If

            ' Runs after every completed branch except the early Return, passing False for
            ' g_catalogoDLS.
            DL_General.Conexion(g_catalogoDLS, False)
        Catch ex As Exception
            ' Any error is shown to the user, and the same Conexion call is still made.
            DL_General.Msg(ex.Message, AppGlobals.QueryTexts.Ⴍ(741581130), DL_General.botones.OKOnly, DL_General.iconos.Exclamacion, DL_General.tipoMsg.msgGeneral, AppGlobals.ErrorTexts.Ⴍ(741581146), 0, True)
            DL_General.Conexion(g_catalogoDLS, False)
        End Try

    End Sub

End Class

End Namespace
