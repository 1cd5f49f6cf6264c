' Builds the entity tariff grid by turning the catalogue rows for one report into a table with one
' row per product reference and a pair of columns for each ordered line. sfGrid_Cat_Ent scans the
' catalogue folder, queries the rows through the shared adapter and connection, and pivots them
' into a working table. It then merges that table into the shared CatalogDataSet, which keeps the
' same DataTable across reloads. Finally it configures the grid and, when psValid_DataSet confirms
' there are rows, selects the first row.
Imports System.IO
Imports System.Data.OleDb
Imports nspaceLannerix.nspaceUtilidades
Imports DataLayer.DL_General
Imports nspaceLannerix.DataLayer.DL_Catalogos
Imports nspaceLannerix.dtoLannerix

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits Form

    'Dataset de la gestion de catalogos

#Region "FUNCIONES ESPECIFICAS PANEL TARIFAS DE ENTIDADES"

    'Llena una Grid con los datos de los ficheros de entidades
    Private Sub sfGrid_Cat_Ent(ByVal unPanel As panelTarifasEntidades, ByVal sIdGridCatalogo As String, ByVal idReport As Integer)

        Dim dtw_dtCatalogo As DataTable
        Dim enumerator_Filas As IEnumerator
        Dim enumerator_Ficheros As IEnumerator

        ' Starts at 0, so a first source row whose line order is also 0 adds no line columns.
        Dim linea_Actual As Integer = 0
        Dim sColumna_Coste As String = String.Empty
        Dim sUltim_Usar As String = String.Empty
        Dim boCopyLineas As Boolean = False

        Dim drFila() As DataRow
        Dim dirInfoCatalogos As DirectoryInfo
        Dim arFicheros() As FileInfo
        Dim dsFicheroXls As DataSet
        Dim arUltim_Usar As ArrayList
        Dim arParte_Nom As String()
        Dim fichero_excel As FileInfo
        Dim nombre_objeto As String

        Try

            ' Unbinding first keeps the grid from reacting while the bound table is cleared and
            ' refilled below.
            unPanel.EntityGrid.DataSource = Nothing

            If Not CatalogDataSet.Tables(gTAB_CATAE) Is Nothing Then CatalogDataSet.Tables(gTAB_CATAE).Clear()

            'Recuperamos los ficheros de la carpeta de catalogos que tengan un patrón concreto
            dirInfoCatalogos = New DirectoryInfo(gg_rutaCatalogosLanneRix)
            ' A missing catalogue folder ends the load silently, leaving the grid unbound and the
            ' table empty.
            If dirInfoCatalogos.Exists = False Then Exit Sub

            arFicheros = dirInfoCatalogos.GetFiles(gTAB_CATAE_Fich)

            'Recorro los ficheros y me quedo con los ultimos usar
            arUltim_Usar = New ArrayList()
            For Each fichero_excel In dirInfoCatalogos.GetFiles(gTAB_CATAE_Fich)
                ' The name is cut at the first place the extension text occurs. For example,
                ' "a_B_c.xls" gives "a_B_c".
                nombre_objeto = fichero_excel.Name.Substring(0, fichero_excel.Name.IndexOf(fichero_excel.Extension))

                arParte_Nom = nombre_objeto.Split((New Char() {"_"c}))
                ' Only names with exactly two underscores count, and the middle part is stored
                ' once, trimmed and upper-cased. For example, "a_b _c" adds "B".
                If arParte_Nom.Length = 3 Then
                    If arUltim_Usar.IndexOf(arParte_Nom(1).Trim.ToUpper) = -1 Then arUltim_Usar.Add(arParte_Nom(1).Trim.ToUpper)
                End If
            Next fichero_excel

            'Recorremos las tarifas para generar las columnas del grid
            dsFicheroXls = New DataSet
            dtw_dtCatalogo = New DataTable(gTAB_CATAE)

            gg_ad = New OleDbDataAdapter(gSELE_Era_Tabla_Catalogos & idReport & gSELE_Regl_Ordenacion, gg_cnLanneRix)
            ' The report id is joined directly into the SQL text. The sort clause decides the
            ' order that the pivot below depends on.
            gg_ad.Fill(dsFicheroXls, gTAB_Hoj_XLS)

            'Si la tabla no contiene ninguna tarifa salimos
            If dsFicheroXls.Tables(gTAB_Hoj_XLS).Rows.Count = 0 Then Exit Sub

            'Columnas automaticas del grid
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_NombEntidad, System.Type.GetType(gTyp_NomCol_Tipo_STRING)))
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_NumOpcion, System.Type.GetType(gTyp_NumExcel_Tipo_DOUBLE)))
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_ll_CanUni, System.Type.GetType(gTyp_CanEnt_Tipo_INTE)))
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_ll_CosUni, System.Type.GetType(gTyp_CanEnt_Tipo_DECI)))
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_ll_DtoUni, System.Type.GetType(gTyp_NomPCo_Tipo_DOUBLE)))
            dtw_dtCatalogo.Columns.Add(New DataColumn(gCOL_GRI_ll_PrecVenta, System.Type.GetType(gTyp_CanEnt_Tipo_DECI)))

            'Recorremos las tarifas para generar las columnas del grid
            enumerator_Filas = dsFicheroXls.Tables(gTAB_Hoj_XLS).Rows.GetEnumerator()
            ' Each source row is turned into a candidate grid row. The candidate is added only
            ' when no existing row matches it.
            While enumerator_Filas.MoveNext()
                Dim dwr_Fila_Actual As DataRow = CType(enumerator_Filas.Current, DataRow)

                Dim drwRegl_Catalogos As DataRow = dtw_dtCatalogo.NewRow
                drwRegl_Catalogos(gCOL_Ref_Pro) = dwr_Fila_Actual(gCOL_RPl_Hoj_Linea)
                drwRegl_Catalogos(gCOL_CV_Pre_Vent) = dwr_Fila_Actual(gCOL_Prec_Vent)
                drwRegl_Catalogos(gCOL_GRI_NombEntidad) = sIdGridCatalogo
                drwRegl_Catalogos(gCOL_Num_Opcion) = dwr_Fila_Actual(gCOL_Num_Opcion)
                drwRegl_Catalogos(gCOL_GRI_ll_CanUni) = dwr_Fila_Actual(gCOL_ll_CanUni)
                drwRegl_Catalogos(gCOL_GRI_ll_CosUni) = dwr_Fila_Actual(gCOL_ll_CosUni)

                ' Line columns are created only when the line order changes from the previous row.
                ' This relies on the sort grouping rows of the same line together. The cost and
                ' name columns chosen here stay in use for the rows that follow.
                If dwr_Fila_Actual(gCOL_CV_Ord_Linea) <> linea_Actual Then

                    dtw_dtCatalogo.Columns.Add(New DataColumn(CStr(dwr_Fila_Actual(gCOL_Nom_Ll_OJN1)), System.Type.GetType(gTyp_NomExcel_Tipo_STRING)))
                    dtw_dtCatalogo.Columns.Add(New DataColumn(CStr(gCOL_GRI_PreVent & dwr_Fila_Actual(gCOL_Tip_Ll_OJN1)), System.Type.GetType(gTyp_CanEnt_Tipo_DECI)))

                    'Columna del grid que almacena el coste
                    sColumna_Coste = CStr(dwr_Fila_Actual(gCOL_Tip_Ll_OJN1))

                    'Columnas del grid que almacenan la existencia del material
                    sUltim_Usar = CStr(gCOL_GRI_OJN & dwr_Fila_Actual(gCOL_Tip_Ll_OJN1))
                    linea_Actual = dwr_Fila_Actual(gCOL_CV_Ord_Linea)
                End If

                ' Looks for a grid row already built from the same reference, using a filter text
                ' joined from the current row's values and the quote constant.
                drFila = dtw_dtCatalogo.Select(gCriteria_Ref_Pro & dwr_Fila_Actual(gCOL_RPl_Hoj_Linea) & gMARC_ComillaSimple & dwr_Fila_Actual(gCOL_CV_Pre_Vent))

                If drFila.Length = 0 Then
                    drwRegl_Catalogos(sColumna_Coste) = dwr_Fila_Actual(gCOL_ll_CosUni)
                    drwRegl_Catalogos(sUltim_Usar) = dwr_Fila_Actual(gCOL_Num_OJN1)
                    dtw_dtCatalogo.Rows.Add(drwRegl_Catalogos)
                Else
                    drFila(0)(sColumna_Coste) = dwr_Fila_Actual(gCOL_ll_CosUni)
                    drFila(0)(sUltim_Usar) = dwr_Fila_Actual(gCOL_Num_OJN1)
                End If
            End While

            'recorremos todos los registros y los metemos en la tabla de catalogos
            If Not CatalogDataSet.Tables(gTAB_CATAE) Is Nothing Then
                ' The table already bound to the grid keeps its columns. ImportRow copies only
                ' values whose columns exist there, so tariff columns added since the first load
                ' are added to it first.
                CatalogDataSet.Tables(gTAB_CATAE).Clear()
                For Each dcColumna As DataColumn In dtw_dtCatalogo.Columns
                    If Not CatalogDataSet.Tables(gTAB_CATAE).Columns.Contains(dcColumna.ColumnName) Then CatalogDataSet.Tables(gTAB_CATAE).Columns.Add(dcColumna.ColumnName, dcColumna.DataType)
                Next
                enumerator_Ficheros = dtw_dtCatalogo.Rows.GetEnumerator()
                While enumerator_Ficheros.MoveNext()
                    Dim dwr_Fila_Fichero As DataRow = CType(enumerator_Ficheros.Current, DataRow)

                    CatalogDataSet.Tables(gTAB_CATAE).ImportRow(dwr_Fila_Fichero)
                End While
            Else
                ' On the first load the working table itself becomes the shared table. Later loads
                ' copy rows into that instance.
                CatalogDataSet.Tables.Add(dtw_dtCatalogo)
            End If

            ' Runs after the data is in place, so the grid is configured against the final column
            ' set.
            Call ConfigureGrid(unPanel)

            If psValid_DataSet() = True Then

                ' Acts on the panel found at control index 2 of the layout, not on the unPanel
                ' argument. It makes the fourth cell of the first row current.
                With CType(GetTableLayoutPanel1().Controls(2), panelTarifasEntidades).EntityGrid
                    .Rows(0).Selected = True
                    .CurrentCell = .Rows(0).Cells(3)
                End With

            End If
        Catch ex As Exception
            ' Errors are logged and swallowed, so callers get no exception and the grid may be
            ' left partly loaded.
            escribirFicheroLog(gFunc_sfGrid_Cat_Ent & ex.TargetSite.Name & gTXT_ERR_Title & ex.ToString)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the dataset has tables, contains the entity catalogue table, and that
    ''' table has at least one row. Any exception is logged and gives False.
    ''' </summary>
    Private Function psValid_DataSet() As Boolean

        psValid_DataSet = True

        Try
            If CatalogDataSet.Tables.Count = 0 Then
                psValid_DataSet = False
            ElseIf CatalogDataSet.Tables(gTAB_CATAE) Is Nothing Then
                psValid_DataSet = False
            ElseIf CatalogDataSet.Tables(gTAB_CATAE).Rows.Count = 0 Then
                psValid_DataSet = False
            End If

        Catch ex As Exception
            escribirFicheroLog(gFunc_psValid_DataSet & ex.TargetSite.Name & gTXT_ERR_Title & ex.ToString)
            psValid_DataSet = False
        End Try

    End Function

#End Region

End Class
End Namespace
