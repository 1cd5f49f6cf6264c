' Looks up one catalog item by its manufacturer reference and packs what it finds into a DatosDLS.
' The catalog file must exist on disk, and the shared catalog connection is opened only when
' needed. The item's family code, type, discount and cost-table code are read from Elementos, and
' an optional concept text comes from a table named after the element group. Every path returns a
' DatosDLS instead of throwing: the flag before the message is True with a message on failure, and
' False with "--" on success.
Imports System.IO
Imports nspaceLannerix.Lannerix
Imports App.Text
Imports Excel = Microsoft.Office.Interop.Excel
Imports CrystalDecisions.CrystalReports.Engine
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip



Namespace DataLayer
Partial Public Class DL_General


#Region "Compartidas con DL Escandallo Especial"


    ''' <summary>
    ''' The three ByRef especial flags are handed back unchanged in every result, whichever return
    ''' path is taken.
    ''' </summary>
    Shared Function getDatosDLSSimple(ByVal catalogo As String, ByVal codigo_fabricante As String, ByVal codigo_catalogo As String, ByVal ref As String, ByVal style As String,
                                ByVal sim_x As String, ByVal sim_z As String,
                                ByVal alto As String, ByVal largo As String, ByVal fondo As String,
                                ByVal origalto As String, ByVal origlargo As String, ByVal origfondo As String,
                                ByVal para As String, ByRef especial As Boolean, ByVal grupo_elemento As String,
                                ByVal tabla_nombre_catalogo As Boolean, ByVal p_cortes_familias_acabados As String, ByVal p_cortes_acabados As String,
                                ByRef especialAlto As Boolean, ByRef especialLargo As Boolean, ByRef especialFondo As Boolean) As DatosDLS

        Dim li_elem As Integer
        Dim tipo_articulo As String = String.Empty
        Dim ref_original_fabricante As String = String.Empty
        Dim tipo_article_fam_subfam As String = String.Empty
        Dim dto_fabricante_dependiente_lannerix As String = String.Empty
        Dim tabla_coste_hora_fabricante As String = String.Empty
        Dim concepto_catalogo As String = String.Empty
        ' Stays "--" unless the group "2" family lookup below completes.
        Dim codigo_fam_sub As String = "--"
        Dim valor_sin_datos As String = "--"
        Dim texto_sin_datos As String = "--"
        Dim bValido As Boolean = True


        Try

            'Establecemos cual será el separador decimal en esta entrada de datos.
            If gg_separador_decimal = ds_coma Then

                alto = alto.Replace(gg_separador_decimal, ds_punto)
                largo = largo.Replace(gg_separador_decimal, ds_punto)
                fondo = fondo.Replace(gg_separador_decimal, ds_punto)
                origalto = origalto.Replace(gg_separador_decimal, ds_punto)
                origlargo = origlargo.Replace(gg_separador_decimal, ds_punto)
                origfondo = origfondo.Replace(gg_separador_decimal, ds_punto)

            End If


            ' The shared connection is opened only when closed and is not closed here, so later
            ' calls reuse it.
            If gg_cnCatalogo.State = ConnectionState.Closed Then
                gg_cnCatalogo.Open()
            End If


            ' The path is a plain concatenation of the catalog folder and the file name; no
            ' separator is inserted between them.
            Dim filecatpath As New FileInfo(gg_rutaCatalogosLanneRix & catalogo)
            If Not filecatpath.Exists Then
                Dim mensaje As String = "No existe el catálogo: " & gg_rutaCatalogosLanneRix & catalogo & ""
                Return New DatosDLS(0, "", 0, 0, "--", "--", "--", "--", "--", "--", "--", "--", "--", 0, "", "", "", "", especialAlto, especialLargo, especialFondo, bValido, False, "", "", True, mensaje, 0)
            End If


            'Saco los campos auxiliares de esta tabla
            If grupo_elemento = "2" Then '2=Elementos
                'Para localizar el elemento, no podemos usar la tabla de elemento porque en ella solo está la comercial.
                li_elem = TIPOS.ELEMENTO

                ' Any error in this lookup is swallowed, so codigo_fam_sub keeps its "--" default
                ' and the main query still runs.
                Try
                    CurrentCommand = gg_cnCatalogo.CreateCommand
                    CurrentCommand.CommandText = "SELECT COD_FAM_SUB FROM Elementos WHERE REF_PRV = ?;"
                    CurrentCommand.Parameters.AddWithValue("?", If(ref, String.Empty))

                    Dim valor_fam_sub As Object = CurrentCommand.ExecuteScalar

                    ' A matching row with a null COD_FAM_SUB gives "ELEMENTO". When no row
                    ' matches, ExecuteScalar returns Nothing, and the check below turns that into
                    ' an empty string.
                    If valor_fam_sub Is System.DBNull.Value Then
                        codigo_fam_sub = "ELEMENTO"
                    Else
                        codigo_fam_sub = CStr(valor_fam_sub)
                        If codigo_fam_sub Is Nothing Then
                            codigo_fam_sub = ""
                        End If
                    End If


                Catch ex As Exception

                End Try

            Else
                ' Any group other than "2" or "3" leaves li_elem at 0, so the next query filters
                ' on GRUPO_ELEMENTO=0.
                If grupo_elemento = "3" Then
                    li_elem = TIPOS.GRUPO
                End If
            End If

            CurrentCommand = gg_cnCatalogo.CreateCommand
            ' The reference is bound as a parameter, while the group number is concatenated
            ' straight into the SQL text.
            CurrentCommand.CommandText = "SELECT REF_PRV, DESCRIPCION, PVP_REF, PRECIO_REF, TIPO_ARTICULO, FAMILIA, SUBFAMILIA, COD_FAM_SUB, DTO, IVA FROM Elementos WHERE REF_PRV=? AND GRUPO_ELEMENTO=" & li_elem
            CurrentCommand.Parameters.AddWithValue("?", If(ref, String.Empty))

            gg_dr = CurrentCommand.ExecuteReader
            ' The Finally block closes the shared reader even when the early return for a missing
            ' reference is taken.
            Try

            If Not gg_dr.HasRows Then

                Dim mensaje As String = "No existe la ref.: " & ref & " en la tabla Elementos con el grupo_elemento: " & li_elem & ""

                Return New DatosDLS(0, "--", 0, 0, "", "", "", "", "", "", "", "", "", 0, "--", "", "--", "", especialAlto, especialLargo, especialFondo, bValido, False, "--", "", True, mensaje, 0)

            Else

                ' Only the first matching row is read; any further rows with the same reference
                ' and group are ignored.
                If gg_dr.Read Then

                    If gg_dr("TIPO_ARTICULO") IsNot System.DBNull.Value Then tipo_articulo = gg_dr("TIPO_ARTICULO")

                    ref_original_fabricante = gg_dr("REF_PRV")
                    ' Replaces the caller's ref with the stored value, so the final error message
                    ' uses the catalog's form of the reference.
                    ref = ref_original_fabricante

                    If gg_dr("TIPO_ARTICULO") IsNot System.DBNull.Value Then
                        tipo_article_fam_subfam = traducir("since", tipo_articulo, gg_dr("FAMILIA"), gg_cnCatalogo, gg_idiomaBBDDPreferencias)
                    End If

                    If gg_dr("DTO") IsNot System.DBNull.Value Then
                        dto_fabricante_dependiente_lannerix = gg_dr("DTO")
                    End If

                    ' Takes COD_FAM_SUB from the main row, which is separate from codigo_fam_sub,
                    ' the value filled by the earlier group "2" lookup.
                    If gg_dr("COD_FAM_SUB") Is System.DBNull.Value Then
                        tabla_coste_hora_fabricante = "--"
                    Else
                        tabla_coste_hora_fabricante = gg_dr("COD_FAM_SUB")
                    End If

                End If

            End If

            Finally
            gg_dr.Close()
            End Try


            Try

                If tabla_nombre_catalogo = True Then

                    CurrentCommand = gg_cnCatalogo.CreateCommand

                    ' Table and column names are built from grupo_elemento. For "3" the text
                    ' reads: SELECT CONCEPTO_3 FROM 3s WHERE COD_3=?
                    CurrentCommand.CommandText = "SELECT CONCEPTO_" & grupo_elemento & " FROM " & grupo_elemento & "s WHERE COD_" & grupo_elemento & "=?"
                    CurrentCommand.Parameters.AddWithValue("?", tipo_articulo)

                    Dim concepto As Object = CurrentCommand.ExecuteScalar
                    ' A null concept gives "--", no matching row gives "", and any exception
                    ' (caught below) also gives "--".
                    If concepto Is System.DBNull.Value Then
                        concepto_catalogo = "--"

                    ElseIf concepto Is Nothing Then
                        concepto_catalogo = ""

                    Else
                        concepto_catalogo = concepto
                    End If

                End If

            Catch ex As Exception

                concepto_catalogo = "--"

            End Try


            ' This is the only return that marks success. Its fields hold the gathered values plus
            ' fixed "--" placeholders.
            Return New DatosDLS(0, "", 0, 0, tipo_article_fam_subfam, dto_fabricante_dependiente_lannerix, ref_original_fabricante, valor_sin_datos, tabla_coste_hora_fabricante, texto_sin_datos, concepto_catalogo, codigo_fabricante, codigo_catalogo, codigo_fam_sub, "--", "--", "", "--", especialAlto, especialLargo, especialFondo, bValido, False, "", "--", False, "--", 0)

        Catch ex As Exception
            ' Logs the failing method and the full exception, then returns a failure result that
            ' blames a missing child reference whatever the actual error was.
            escribirFicheroLog("Error en el procedimiento 'getDatosDLSSimple': " & ex.TargetSite.Name & vbCrLf & ex.ToString())
            Return New DatosDLS(0, "--", 0, 0, "", "--", "", "--", "", "--", "", "--", "", "", "", "", "--", "", especialAlto, especialLargo, especialFondo, bValido, False, "--", "--", True, "no existe el hijo '" & ref & "' en la tabla Elementos", 0)

        End Try

    End Function

#End Region

End Class
End Namespace
