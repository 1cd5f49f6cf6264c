Option Strict Off

Imports System.Data.OleDb
Imports DataLayer
Imports System.IO
Imports System.Runtime.InteropServices
Imports RichTextBoxLinks
Imports App.Text

Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports one stored catalog document into the temporary folder. It counts matching rows and
    ''' only does file work when the count is above zero. It then writes the first row's bytes to a
    ''' file and returns a cut-down stored name through p_nombre. It returns False when nothing
    ''' matches or on any exception, which is logged to the log file.
    ''' </summary>
    Private Function ImportCatalogFile(ByVal p_codigo As Integer, ByVal p_catalogo As String, ByRef p_tipo As String, ByRef p_nombre As String) As Boolean
        Dim adaptador As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim cuenta As Integer = 0
        Dim doc_xml As Byte()
        Dim ds As DataSet
        Dim archivo As FileStream

        Try
            ' The connection is opened only when needed and is not closed here, so it stays open
            ' for the other methods that use gg_cnCatalogo.
            If SharedState.gg_cnCatalogo.State <> ConnectionState.Open Then SharedState.gg_cnCatalogo.Open()

            cmd = New OleDbCommand("" & p_codigo & "" & p_tipo & "", SharedState.gg_cnCatalogo)
            ' A count of 0 skips all file work and the function returns False.
            cuenta = CInt(cmd.ExecuteScalar)

            If cuenta > 0 Then
                ' The temporary folder is created on demand so File.Create below has a directory
                ' to write into.
                If Not Directory.Exists(SharedState.gg_rutaTmpLanneRix) Then
                    Directory.CreateDirectory(SharedState.gg_rutaTmpLanneRix)
                End If

                ds = New DataSet
                adaptador = New OleDbDataAdapter("" & p_codigo & "" & p_tipo & "", SharedState.gg_cnCatalogo)
                adaptador.Fill(ds, "")

                ' Only the first returned row is used; an empty table throws and ends in the
                ' catch. When descomprimir returns Nothing, the bytes are treated as not
                ' compressed and the raw column value is written as is.
                doc_xml = descomprimir(CType(ds.Tables("").Rows(0).Item(""), Byte()))
                If doc_xml Is Nothing Then
                    doc_xml = CType(ds.Tables("").Rows(0).Item(""), Byte())
                End If

                ' The path is built by plain concatenation, not Path.Combine, so
                ' gg_rutaTmpLanneRix must end with a directory separator for the file to land
                ' inside the folder. File.Create overwrites an existing file.
                archivo = System.IO.File.Create(SharedState.gg_rutaTmpLanneRix & ds.Tables("").Rows(0).Item(""))
                p_nombre = CStr(ds.Tables("").Rows(0).Item(""))
                ' When IndexOf finds nothing it returns -1, Substring throws, and the function
                ' logs and returns False.
                p_nombre = p_nombre.Substring(0, p_nombre.IndexOf(""))
                archivo.Write(doc_xml, 0, doc_xml.Length)
                archivo.Close()

                Return True
            End If

            Return False

        Catch ex As Exception
            DL_General.escribirFicheroLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a document body and its header as &lt;p_ref&gt;.xml and &lt;p_ref&gt;.cab into
    ''' p_ruta. p_tipo chooses the tables: 2 for groups, 3 for compositions. Any other value runs no
    ''' query, so the later Write fails on a Nothing array and False is returned. Database reads and
    ''' file writes have separate Try blocks; both log and return False.
    ''' </summary>
    Public Function exportarArchivo(ByVal p_cmd As OleDbCommand, ByRef p_ref As String, ByVal p_ruta As String, ByVal p_tipo As Integer) As Boolean
        Dim archivo As FileStream = Nothing
        Dim doc_xml As Byte() = Nothing
        Dim doc_xml_cabe As Byte() = Nothing

        Try

            Select Case p_tipo

                Case 2 'Grupos

                    'doc para los grupos y la cabecera de los grupos
                    p_cmd.CommandText = "SELECT doc_xml FROM DL_cabe_grupo WHERE _cod=" & p_ref & "_" & p_tipo & ""
                    ' When descomprimir returns Nothing, its result has already replaced doc_xml.
                    ' The same query therefore runs a second time to get the raw bytes.
                    doc_xml = p_cmd.ExecuteScalar
                    doc_xml = descomprimir(doc_xml)

                    If doc_xml Is Nothing Then
                        doc_xml = p_cmd.ExecuteScalar
                    End If

                    p_cmd.CommandText = "SELECT doc_xml FROM ultimos_cambios_grup WHERE _ref=" & p_ref & "_" & p_tipo & ""
                    doc_xml_cabe = p_cmd.ExecuteScalar
                    doc_xml_cabe = descomprimir(doc_xml_cabe)

                    If doc_xml_cabe Is Nothing Then
                        doc_xml_cabe = p_cmd.ExecuteScalar
                        Exit Select
                    End If

                Case 3 ' Composiciones

                    'doc para las composiciones y la cabecera de las composiciones
                    p_cmd.CommandText = "SELECT nom_pdf FROM DL_compuesto WHERE _cod=" & p_ref & " AND tipo=" & p_tipo & ""
                    ' p_ref is ByRef and is replaced by the stored nom_pdf value. The caller sees
                    ' that name, and it is used for the later keys and the output file names.
                    p_ref = CStr(p_cmd.ExecuteScalar)

                    If p_ref Is Nothing Then
                        Return False
                    End If

                    ' Body and header share one table. For p_ref "X" and tipo 3, the body key is
                    ' X_3 and the header key is X_3_cabe.
                    p_cmd.CommandText = "SELECT doc_xml FROM ultimos_cambios_compos WHERE _ref=" & p_ref & "_" & p_tipo & ""
                    doc_xml = p_cmd.ExecuteScalar
                    doc_xml = descomprimir(doc_xml)

                    If doc_xml Is Nothing Then
                        doc_xml = p_cmd.ExecuteScalar
                    End If

                    p_cmd.CommandText = "SELECT doc_xml FROM ultimos_cambios_compos WHERE _ref=" & p_ref & "_" & p_tipo & "_cabe"
                    doc_xml_cabe = p_cmd.ExecuteScalar
                    doc_xml_cabe = descomprimir(doc_xml_cabe)

                    If doc_xml_cabe Is Nothing Then
                        doc_xml_cabe = p_cmd.ExecuteScalar
                    End If

            End Select

        Catch ex As Exception
            DL_General.escribirFicheroLog(ex.ToString)
            Return False
        End Try


        Try

            ' Both files must be written for recuperarComposicion to use them, because it checks
            ' that .xml and .cab both exist.
            archivo = System.IO.File.Create(Path.Combine(p_ruta, p_ref & ".xml"))
            archivo.Write(doc_xml, 0, doc_xml.Length)
            archivo.Close()

            archivo = System.IO.File.Create(Path.Combine(p_ruta, p_ref & ".cab"))
            archivo.Write(doc_xml_cabe, 0, doc_xml_cabe.Length)
            archivo.Close()

        Catch ex As Exception
            DL_General.escribirFicheroLog(ex.ToString)
            ' Closes a stream that a failed Write left open before returning False.
            If archivo IsNot Nothing Then archivo.Close()
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Prices a composition and fills the panel with its parts. It exports the composition
    ''' documents for p_codigo to the temporary folder and has GetGroupsAndElements read them, then
    ''' deletes the files. It splits the returned text into group and element lists, prices each
    ''' entry and stores the lists on p_ucPanelInfoGrupo. The return value is the sum of all prices.
    ''' It is 0 if the export fails, the text is empty, or an exception occurs.
    ''' </summary>
    Public Function recuperarComposicion(ByVal p_codigo As String, ByVal p_tipo As Integer, ByRef p_ucPanelInfoGrupo As ucPanelInfoGrupo) As Double
        Dim cad As String = System.String.Empty
        Dim separador() As Char = Nothing
        Dim informacion As Object = Nothing
        Dim lista_elem() As String = Nothing
        Dim lista_grup() As String = Nothing
        Dim resultado As Double = 0


        Try

            Dim cmd As OleDbCommand = SharedState.gg_cnCatalogo.CreateCommand()

            ' p_codigo is passed ByRef, so after this call it holds the stored file name. The path
            ' below is built from that new value.
            If (exportarArchivo(cmd, p_codigo, SharedState.gg_rutaTmpLanneRix, 3)) Then

                cad = Path.Combine(SharedState.gg_rutaTmpLanneRix, p_codigo)

                If System.IO.File.Exists(cad + ".xml") And System.IO.File.Exists(cad + ".cab") Then

                    ' The path is passed without an extension, and the ANSI string result is read
                    ' before the temporary files are deleted.
                    informacion = Marshal.PtrToStringAnsi(SharedState.GetGroupsAndElements(cad))

                    'eliminamos los archivos temporales
                    System.IO.File.Delete(cad + ".xml")
                    System.IO.File.Delete(cad + ".cab")

                    ' An empty or blank result leaves resultado at 0 and does not touch the panel
                    ' lists.
                    If Not IsNothing(informacion) AndAlso CStr(informacion).Trim.Length > 0 Then

                        ' Sections are separated by "|" and items inside a section by "?". For
                        ' "#ELEM#?G1?G2|#DECO#?E1", lista_grup becomes {"#ELEM#","G1","G2"} and
                        ' lista_elem becomes {"#DECO#","E1"}. A later section with the same tag
                        ' replaces an earlier one.
                        If CStr(informacion).Contains("|") Then
                            Dim separador2 As Char() = New Char() {CType("|", Char)}
                            Dim resultados() As String
                            resultados = CStr(informacion).Split(separador2)

                            ' cad is reused as the loop variable; the path it held is no longer
                            ' needed after the deletes.
                            For Each cad In resultados
                                If cad.StartsWith("#ELEM#") Then
                                    separador = New Char() {CType("?", Char)}
                                    lista_grup = cad.Split(separador)
                                ElseIf cad.StartsWith("#DECO#") Then
                                    separador = New Char() {CType("?", Char)}
                                    lista_elem = cad.Split(separador)
                                End If
                            Next cad

                        ElseIf CStr(informacion).StartsWith("#ELEM#") Then
                            separador = New Char() {CType("?", Char)}

                            lista_grup = CStr(informacion).Split(separador)

                        ElseIf CStr(informacion).StartsWith("#DECO#") Then

                            separador = New Char() {CType("?", Char)}
                            lista_elem = CStr(informacion).Split(separador)

                        End If

                        If Not IsNothing(lista_elem) Then
                            Dim elem_compo As ArrayList = New System.Collections.ArrayList
                            Dim precios_elem_compo As ArrayList = New System.Collections.ArrayList
                            Dim medidas_elem_compo As ArrayList = New System.Collections.ArrayList
                            Dim i As Integer
                            Dim medidas As String
                            Dim precio As Double

                            ' The loop starts at 1 to skip the tag at index 0, and blank items are
                            ' skipped.
                            For i = 1 To lista_elem.Length - 1
                                If lista_elem(i).Trim.Length > 0 Then

                                    medidas = "Ud"
                                    Dim unidades As String = "Unidades"

                                    ' medidas receives the cantidad of the last child row and is
                                    ' not stored. unidades receives the "fac.unidades;medidas"
                                    ' text, which is added to medidas_elem_compo.
                                    precio = precioElementoComp(lista_elem(i), 2, medidas, unidades)
                                    resultado = resultado + precio
                                    elem_compo.Add(lista_elem(i))
                                    precios_elem_compo.Add(precio)
                                    medidas_elem_compo.Add(unidades)
                                End If

                            Next i

                            ' The panel lists are replaced only when a "#DECO#" section exists;
                            ' otherwise the panel keeps its earlier lists.
                            p_ucPanelInfoGrupo.elem_compo = elem_compo
                            p_ucPanelInfoGrupo.precios_elem_compo = precios_elem_compo
                            p_ucPanelInfoGrupo.medidas_elem_compo = medidas_elem_compo

                        End If

                        If Not IsNothing(lista_grup) Then
                            Dim grup_compo As ArrayList = New System.Collections.ArrayList
                            Dim precios_grup_compo As ArrayList = New System.Collections.ArrayList
                            Dim medidas_grup_compo As ArrayList = New System.Collections.ArrayList
                            Dim i As Integer
                            Dim precio As Double
                            Dim medidas As String

                            For i = 1 To lista_grup.Length - 1
                                If lista_grup(i).Trim.Length > 0 Then

                                    medidas = "Ud"

                                    ' Groups are priced with tipo 3, and whatever medidas holds
                                    ' after the call is stored beside each price.
                                    precio = precioGrupoCompo(lista_grup(i), 3, medidas)
                                    resultado = resultado + precio
                                    grup_compo.Add(lista_grup(i))
                                    precios_grup_compo.Add(precio)
                                    medidas_grup_compo.Add(medidas)
                                End If
                            Next i

                            p_ucPanelInfoGrupo.grup_compo = grup_compo
                            p_ucPanelInfoGrupo.precios_grup_compo = precios_grup_compo
                            p_ucPanelInfoGrupo.medidas_grup_compo = medidas_grup_compo

                        End If

                    End If

                End If

                ' If exportarArchivo returns False, execution reaches End Function and the Double
                ' result defaults to 0.
                Return resultado

            End If

        Catch ex As Exception
            DL_General.escribirFicheroLog("Error composicion luminaria. " & ex.TargetSite.Name & ". " & ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Prices one composite element. It first finds the element's id by REF and tipo. If that
    ''' fails, it tries the referencias table by the previous ref, and it returns 0 if neither
    ''' lookup matches. It then reads the child rows, builds parallel chapter lists, and passes
    ''' everything to DL_General.obtenerPrecio. Any exception is logged and returns 0.
    ''' </summary>
    Public Function precioElementoComp(ByVal p_codigo As String, ByVal p_tipo As Integer, ByRef p_res As String, ByRef p_medidas As String) As Double
        Dim adaptador As OleDbDataAdapter
        Dim cmd As OleDbCommand
        Dim lista_valores_default As ArrayList
        Dim lista_valores As ArrayList
        Dim max_valores As Boolean = False
        Dim nc As Integer = 0
        Dim subc As Integer = 0
        Dim ds As DataSet
        Dim ele_compuesto As Object = Nothing
        Dim referencia_padre As String = "Descripcion"

        Dim subcapitulo_padre As String = ""
        Dim IValuePrecio As String
        Dim unidad_base As String = "Ud"
        Dim fila As DataRow


        Try
            cmd = SharedState.gg_cnCatalogo.CreateCommand

            '2 - obtener informacion del elemento compuesto

            cmd.CommandText = "SELECT id FROM ELEM_compuesto WHERE REF=? AND tipo=?"
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("?", p_codigo)
            cmd.Parameters.AddWithValue("?", p_tipo)
            ele_compuesto = cmd.ExecuteScalar
            cmd.Parameters.Clear()

            ' A missing id is looked up again by the previous reference, so an element whose ref
            ' changed is still priced.
            If ele_compuesto Is Nothing Then
                'el elemento compuesto ya no existe en la tabla, porque lo han eliminado 
                'o porque su ref ha cambiado, comprobamos que en la base de datos de referencias no hay el elemento compuesto
                'si es así se muestra el elemento compuesto, si no no se muestra porque ya ha sido eliminado
                cmd.CommandText = "SELECT id_v_ant FROM referencias WHERE ref_v_ant=? AND tipo=?"
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("?", p_codigo)
                cmd.Parameters.AddWithValue("?", p_tipo)
                ele_compuesto = cmd.ExecuteScalar
                cmd.Parameters.Clear()

                If ele_compuesto Is Nothing Then
                    Return 0
                Else
                    referencia_padre = p_codigo
                End If
            Else
                referencia_padre = p_codigo
            End If

            lista_valores_default = New ArrayList()
            lista_valores = New ArrayList()
            ds = New DataSet

            ' max_valores is set only when comprobarColumnasBBDD reports the informacion column.
            ' It later controls whether calc_manual rows are skipped.
            If DL_UtilBBDD.comprobarColumnasBBDD(SharedState.gg_cnCatalogo, "", "informacion") Then
                max_valores = True
                adaptador = New OleDbDataAdapter("" & referencia_padre & "" & p_tipo & "", SharedState.gg_cnCatalogo)
            Else
                max_valores = False
                adaptador = New OleDbDataAdapter("" & referencia_padre & "" & p_tipo & "", SharedState.gg_cnCatalogo)
            End If

            adaptador.Fill(ds, "hijos")

            For Each fila In ds.Tables("hijos").Rows
                ' p_res is overwritten for every row, including rows skipped below. The caller
                ' receives the cantidad of the last row.
                p_res = fila.Item("cantidad").ToString.Trim

                ' When max_valores is on and calc_manual is true, the empty Then branch skips the
                ' row's chapter handling.
                If max_valores AndAlso fila.Item("calc_manual") Then
                Else
                    Dim subcapitulo_hijo As String = fila.Item("subc_compo")
                    ' A new chapter entry is added for the first processed row and whenever
                    ' subc_compo differs from subcapitulo_padre. nc numbers the entries "1.0. ",
                    ' "2.0. " and so on. The first entry pairs descripcion with _cod_hijo, and
                    ' later ones pair descripcion_p with ref.
                    If subcapitulo_padre.Trim.Length = 0 Then
                        subcapitulo_padre = fila.Item("descripcion")

                        nc += 1
                        subc = 0
                        lista_valores_default.Add(nc & ".0. ")

                        lista_valores.Add(subcapitulo_padre & "." & fila.Item("_cod_hijo"))


                    ElseIf subcapitulo_padre <> subcapitulo_hijo Then

                        subcapitulo_padre = fila.Item("descripcion_p")
                        nc += 1
                        subc = 0
                        lista_valores_default.Add(nc & ".0. ")
                        lista_valores.Add(subcapitulo_padre & "." & fila.Item("ref"))
                    End If
                End If
            Next

            ' These defaults are passed to LoadCatalogData. If they come back unchanged, p_medidas
            ' becomes "Material; Mano de Obra; Maquina; Auxiliar.Unidades;".
            Dim fac As String = "Material; Mano de Obra; Maquina; Auxiliar"
            Dim unidades As String = "Unidades"
            Dim medidas As String = ""

            ' ele_compuesto holds the id from whichever of the two lookups matched.
            LoadCatalogData(CInt(ele_compuesto), unidad_base, fac, unidades, medidas)

            p_medidas = fac & "." & unidades & ";" & medidas

            Dim lista_resultados As New ArrayList
            Dim lista_componentes As ArrayList = Nothing
            ' The price is converted to a String and then to a Double with CDbl. A non-numeric
            ' value throws, and the function logs the error and returns 0.
            IValuePrecio = CStr(DL_General.obtenerPrecio(CInt(ele_compuesto), p_codigo, "Descripcion", "Ud", p_tipo, lista_valores_default, lista_valores, fac, medidas, unidades, cmd, lista_componentes, g_catalogoDLS, lista_resultados))
            Dim precioDbl As Double
            precioDbl = CDbl(IValuePrecio)
            Return precioDbl
        Catch ex As Exception

            DL_General.escribirFicheroLog("Error valoracion elemento compuesto. " & ex.TargetSite.Name & ". " & ex.ToString)
            Return 0
        End Try

    End Function
End Class
End Namespace
