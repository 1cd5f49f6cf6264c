' Builds new rows for a table of the shared detail-lines dataset,
' AppGlobals.AppData.gg_dsLineasDetalle. All table and column names are looked up at run time
' through GetString. BuildDetailRow copies the fields of a source DataRow into a fresh row. It
' takes the catalogue name and budget id as arguments, because a Shared method cannot read the
' form's instance fields. SaveItemDetails reloads the table for the form's _budgetId, fills a new
' row from an element panel, its image and its selected finish panels, and passes the row to
' AddCatalogEntry. Both methods draw new ids from DL_General.getMaxID and log any exception
' through escribirFicheroLog without rethrowing it.
Imports System.Data.OleDb
Imports System.IO


Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits System.Windows.Forms.Form

#Region "Funciones"

    ''' <summary>
    ''' Returns a new, unattached row, or Nothing when any step throws, so callers must test for
    ''' Nothing before using it. Apart from the column read into lv_img_kit, every source column is
    ''' converted implicitly to its local's declared type. A DBNull or non-convertible value in any
    ''' of those columns therefore throws, and the function ends with Nothing.
    ''' </summary>
    Friend Shared Function BuildDetailRow(ByVal row As DataRow, ByVal g_nombre_catalogo As String, ByVal _budgetId As Integer) As DataRow
        Try
            Dim dt_NuevaLinea As DataRow
            ' NewRow gives a row with this table's columns and default values but does not add it
            ' to the table. The row stays unattached until some caller adds it.
            dt_NuevaLinea = AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.MessageTexts.GetString(741581137)).NewRow

            Dim lv_id_detalle_presupuesto As Integer
            ' getMaxID runs against gg_cnLanneRix with two looked-up names. Its Integer result
            ' becomes the value written first into the new row.
            lv_id_detalle_presupuesto = DataLayer.DL_General.getMaxID(AppGlobals.LabelTexts.GetString(741581180), AppGlobals.TitleTexts.GetString(741581085), AppGlobals.AppData.gg_cnLanneRix)

            Dim lv_id_presupuesto As String
            ' lv_id_presupuesto is a fixed looked-up text, not a value from the source row.
            lv_id_presupuesto = AppGlobals.PromptTexts.GetString(741581147)

            Dim lv_orden As String
            ' From here on, each local copies one source column. Integer locals
            ' (lv_codigo_catalogo, lv_punto_moderno through lv_punto_oficina, lv_id_estado) and
            ' the Boolean lv_sin_stock need a column value convertible to that type; otherwise the
            ' Catch is reached.
            lv_orden = row.Item(AppGlobals.LabelTexts.GetString(741581172))

            Dim lv_punto_encuentro As String
            lv_punto_encuentro = row.Item(AppStrings.ConfigTexts.GetString(741580871))

            Dim lv_codigo_catalogo As Integer
            lv_codigo_catalogo = row.Item(AppGlobals.QueryTexts.GetString(741581304))

            Dim lv_codigo_familia As String
            lv_codigo_familia = row.Item(AppGlobals.ErrorTexts.GetString(741581036))

            Dim lv_codigo_articulo_albaran As String
            lv_codigo_articulo_albaran = row.Item(AppGlobals.PromptTexts.GetString(741581204))

            Dim lv_hay_tapas As String
            lv_hay_tapas = row.Item(AppGlobals.LabelTexts.GetString(741581086))

            Dim lv_precio_articulo As String
            lv_precio_articulo = row.Item(AppStrings.ConfigTexts.GetString(741581265))

            Dim lv_fabricante As String
            lv_fabricante = row.Item(AppGlobals.QueryTexts.GetString(741580990))

            Dim lv_nombre_fabricante As String
            lv_nombre_fabricante = row.Item(AppGlobals.ErrorTexts.GetString(741581290))

            Dim lv_precio_puntofrances As String
            lv_precio_puntofrances = row.Item(AppGlobals.PromptTexts.GetString(741581172))

            Dim lv_precio_alema As String
            lv_precio_alema = row.Item(AppGlobals.LabelTexts.GetString(741581256))

            Dim lv_punto_accesorios As String
            lv_punto_accesorios = row.Item(AppStrings.ConfigTexts.GetString(741581070))

            Dim lv_punto_comedor As String
            lv_punto_comedor = row.Item(AppGlobals.QueryTexts.GetString(741581256))

            Dim lv_punto_living As String
            lv_punto_living = row.Item(AppGlobals.ErrorTexts.GetString(741581086))

            Dim lv_punto_dormitorio As String
            lv_punto_dormitorio = row.Item(AppGlobals.PromptTexts.GetString(741581113))

            Dim lv_punto_moderno As Integer
            lv_punto_moderno = row.Item(AppGlobals.LabelTexts.GetString(741581193))

            Dim lv_punto_hogar As Integer
            lv_punto_hogar = row.Item(AppStrings.ConfigTexts.GetString(741581290))

            Dim lv_punto_ninos As Integer
            lv_punto_ninos = row.Item(AppGlobals.QueryTexts.GetString(741581405))

            Dim lv_punto_cocina As Integer
            lv_punto_cocina = row.Item(AppGlobals.MessageTexts.GetString(741581070))

            Dim lv_punto_oficina As Integer
            lv_punto_oficina = row.Item(AppGlobals.LabelTexts.GetString(741580878))

            Dim lv_id_codigo_punto_encuentro As String
            ' A second getMaxID call, with other looked-up names. Its result is kept as a String
            ' in lv_id_codigo_punto_encuentro and written to its own column.
            lv_id_codigo_punto_encuentro = DataLayer.DL_General.getMaxID(AppGlobals.QueryTexts.GetString(741581143), AppGlobals.CaptionTexts.GetString(741581305), AppGlobals.AppData.gg_cnLanneRix)

            Dim lv_id_estado As Integer
            lv_id_estado = row.Item(AppGlobals.ErrorTexts.GetString(741581217))

            Dim lv_sin_stock As Boolean
            lv_sin_stock = row.Item(AppGlobals.PromptTexts.GetString(741581254))

            Dim lv_nombre_fabricante_aux As String
            ' lv_nombre_fabricante_aux is not read from the row. It is a looked-up text that is
            ' trimmed when it is written.
            lv_nombre_fabricante_aux = AppStrings.SqlTexts.GetString(741581131)

            Dim lv_fecha_entrada As String
            lv_fecha_entrada = row.Item(AppStrings.MiscTexts.GetString(741581080))

            Dim lv_asiento As String
            lv_asiento = row.Item(AppGlobals.TitleTexts.GetString(741581071))

            Dim lv_traslado As String
            lv_traslado = row.Item(AppGlobals.MessageTexts.GetString(741581064))

            Dim lv_fecha_traslado As String
            lv_fecha_traslado = row.Item(AppGlobals.CaptionTexts.GetString(741581272))

            Dim lv_hay_kit As String
            lv_hay_kit = row.Item(AppStrings.SqlTexts.GetString(741581251))

            Dim lv_precio_kit As String
            lv_precio_kit = row.Item(AppStrings.MiscTexts.GetString(741581215))

            Dim lv_notas_catalogo As String
            lv_notas_catalogo = row.Item(AppGlobals.TitleTexts.GetString(741581076))

            Dim lv_medidas As String
            lv_medidas = row.Item(AppGlobals.MessageTexts.GetString(741581290))

            Dim lv_img_kit() As Byte = Nothing
            ' This is the only column checked for DBNull before reading. A null leaves lv_img_kit
            ' as Nothing, which is stored back as DBNull.Value. A non-null value is converted to a
            ' Byte array.
            If Not IsDBNull(row.Item(AppGlobals.CaptionTexts.GetString(741581230))) Then
                lv_img_kit = row.Item(AppGlobals.CaptionTexts.GetString(741581230))
            End If

            Dim lv_resumen_kit As String
            lv_resumen_kit = row.Item(AppStrings.SqlTexts.GetString(741581096))

            Dim lv_id_familia As String
            ' Like lv_id_presupuesto, lv_id_familia is a fixed looked-up text rather than a source
            ' value.
            lv_id_familia = AppGlobals.QueryTexts.GetString(741581135)

            Dim lv_config_acabado As String
            lv_config_acabado = row.Item(AppGlobals.MessageTexts.GetString(741581056))

            Dim lv_acabado As String
            lv_acabado = row.Item(AppGlobals.CaptionTexts.GetString(741581093))

            Dim lv_acabado_altura_gtia As String
            lv_acabado_altura_gtia = row.Item(AppStrings.SqlTexts.GetString(741581097))

            Dim lv_herrajes As String
            lv_herrajes = row.Item(AppStrings.MiscTexts.GetString(741581290))

            Dim lv_image As String
            lv_image = row.Item(AppGlobals.TitleTexts.GetString(741581710))

            Dim lv_img As String
            lv_img = row.Item(AppGlobals.MessageTexts.GetString(741581286))

            Dim lv_justificacion_no_stock As String
            lv_justificacion_no_stock = row.Item(AppGlobals.CaptionTexts.GetString(741581056))

            Dim lv_sku As String
            lv_sku = row.Item(AppStrings.SqlTexts.GetString(741581091))

            Dim lv_precio_brico As String
            lv_precio_brico = row.Item(AppStrings.MiscTexts.GetString(741581103))

            Dim lv_activo_catalogo As String
            lv_activo_catalogo = row.Item(AppGlobals.TitleTexts.GetString(741581096))

            ' Assigning to a DataRow item converts the value to that column's DataType. A value
            ' that cannot be converted throws, and the function returns Nothing.
            dt_NuevaLinea(AppGlobals.ErrorTexts.GetString(741581110)) = lv_id_detalle_presupuesto
            dt_NuevaLinea(AppGlobals.MessageTexts.GetString(741581163)) = lv_id_presupuesto
            dt_NuevaLinea(AppStrings.MiscTexts.GetString(741581180)) = lv_orden
            ' g_nombre_catalogo is the parameter, not the form field of the same name, because
            ' Shared code has no Me.
            dt_NuevaLinea(AppGlobals.CaptionTexts.GetString(741581092)) = g_nombre_catalogo
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581182)) = lv_codigo_catalogo
            dt_NuevaLinea(AppStrings.ConfigTexts.GetString(741581175)) = lv_codigo_familia
            dt_NuevaLinea(AppGlobals.PromptTexts.GetString(741581204)) = lv_codigo_articulo_albaran
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581153)) = lv_hay_tapas
            dt_NuevaLinea(AppGlobals.LabelTexts.GetString(741581192)) = lv_precio_articulo
            dt_NuevaLinea(AppGlobals.ErrorTexts.GetString(741581087)) = lv_fabricante
            dt_NuevaLinea(AppStrings.ConfigTexts.GetString(741581190)) = lv_nombre_fabricante
            dt_NuevaLinea(AppGlobals.PromptTexts.GetString(741581172)) = lv_precio_puntofrances
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581258)) = lv_precio_alema
            dt_NuevaLinea(AppGlobals.LabelTexts.GetString(741581067)) = lv_punto_accesorios
            dt_NuevaLinea(AppGlobals.ErrorTexts.GetString(741581228)) = lv_punto_comedor
            dt_NuevaLinea(AppStrings.ConfigTexts.GetString(741581063)) = lv_punto_living
            dt_NuevaLinea(AppGlobals.PromptTexts.GetString(741581113)) = lv_punto_dormitorio
            ' This column receives the form's _budgetId rather than a value read from the source
            ' row.
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581083)) = _budgetId
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581167)) = lv_punto_hogar
            dt_NuevaLinea(AppStrings.ConfigTexts.GetString(741581757)) = lv_punto_ninos
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581403)) = lv_punto_cocina
            dt_NuevaLinea(AppGlobals.ErrorTexts.GetString(741581414)) = lv_punto_oficina
            dt_NuevaLinea(AppGlobals.PromptTexts.GetString(741581246)) = lv_id_codigo_punto_encuentro
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581165)) = lv_id_estado
            dt_NuevaLinea(AppGlobals.TitleTexts.GetString(741581171)) = lv_sin_stock
            ' Trim is applied only to lv_nombre_fabricante_aux. All other values are stored
            ' exactly as read.
            dt_NuevaLinea(AppGlobals.ErrorTexts.GetString(741581085)) = lv_nombre_fabricante_aux.Trim
            dt_NuevaLinea(AppGlobals.MessageTexts.GetString(741581171)) = lv_fecha_entrada
            dt_NuevaLinea(AppStrings.MiscTexts.GetString(741581077)) = lv_asiento
            dt_NuevaLinea(AppGlobals.CaptionTexts.GetString(741581163)) = lv_traslado
            dt_NuevaLinea(AppGlobals.TitleTexts.GetString(741581082)) = lv_fecha_traslado
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581251)) = lv_hay_kit
            dt_NuevaLinea(AppGlobals.MessageTexts.GetString(741581087)) = lv_precio_kit
            dt_NuevaLinea(AppStrings.MiscTexts.GetString(741581295)) = lv_notas_catalogo
            dt_NuevaLinea(AppGlobals.CaptionTexts.GetString(741581097)) = lv_medidas
            ' IIf evaluates both branches and returns Object. When no image bytes were read,
            ' DBNull.Value is stored, so the column holds a database null rather than Nothing.
            dt_NuevaLinea(AppGlobals.TitleTexts.GetString(741581080)) = IIf(lv_img_kit Is Nothing, DBNull.Value, lv_img_kit)
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581096)) = lv_resumen_kit
            dt_NuevaLinea(AppGlobals.MessageTexts.GetString(741581291)) = lv_id_familia
            dt_NuevaLinea(AppGlobals.QueryTexts.GetString(741581249)) = lv_config_acabado
            ' Another fixed looked-up text, stored in place of a source value.
            dt_NuevaLinea(AppGlobals.LabelTexts.GetString(741581075)) = AppGlobals.TitleTexts.GetString(741581151)
            ' The numeric columns from here to the end start at 0 for every new line. The
            ' exception is the column that receives lv_sku.
            dt_NuevaLinea(AppStrings.MiscTexts.GetString(741581204)) = 0
            dt_NuevaLinea(AppGlobals.TitleTexts.GetString(741581065)) = 0
            dt_NuevaLinea(AppGlobals.MessageTexts.GetString(741581102)) = 0
            dt_NuevaLinea(AppGlobals.CaptionTexts.GetString(741581057)) = 0
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581209)) = 0
            dt_NuevaLinea(AppStrings.MiscTexts.GetString(741581110)) = lv_sku
            dt_NuevaLinea(AppGlobals.CaptionTexts.GetString(741581083)) = 0
            dt_NuevaLinea(AppStrings.SqlTexts.GetString(741581108)) = 0

            ' Assigning to the function name sets the return value. Reaching this point means
            ' every read and write above succeeded.
            BuildDetailRow = dt_NuevaLinea
        Catch ex As Exception
            ' The log entry joins a looked-up prefix, the failing method's name from ex.TargetSite
            ' and the full exception text. The function then returns Nothing instead of
            ' rethrowing.
            DataLayer.DL_General.escribirFicheroLog(AppStrings.SqlTexts.GetString(741581150) + ex.TargetSite.Name + AppGlobals.QueryTexts.GetString(741581149) + ex.ToString)
            BuildDetailRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one detail line from the values in panel and passes it to AddCatalogEntry. It is an
    ''' instance method, so it reads g_fabricante_catalogo, g_nombre_catalogo and _budgetId directly
    ''' from the form. Many columns get fixed defaults here rather than panel values: the unit count
    ''' is 1, the Boolean flags start False, and several prices are looked-up texts. On any
    ''' exception the line is logged and AddCatalogEntry is not called.
    ''' </summary>
    Private Sub SaveItemDetails(ByVal panel As ucPanelInfoElemento)
        ' lv_acabado starts from a looked-up text and grows inside the finish-panel loop.
        Dim lv_acabado As String = AppGlobals.ErrorTexts.GetString(741581146)
        Dim lv_id_estado As Integer
        Dim lv_orden_linea As Integer
        Dim lv_codigo_punto_encuentro As Integer
        Dim lv_alto_aux As String
        Dim lv_anagrama_pais As String
        Dim lv_fabricante_catalogo As String
        Dim id_frances_insert As String
        Dim lv_cantidad As String
        Dim lv_codigo_proveedor As String
        Dim lv_modo_entrada_manual As Boolean
        Dim lv_sin_stock As Boolean
        Dim lv_asiento As Boolean
        Dim lv_traslado As Boolean
        Dim lv_hay_tapas As Boolean
        Dim lv_fondo_aux As String
        Dim lv_familia As String
        Dim lv_lacado_base As String
        Dim lv_lacado_base_txt As String
        Dim lv_catalogo As String
        Dim lv_id_linea As Integer
        Dim id_catalogo_aux As Integer
        Dim lv_consecutivo_linea_padre_presupuesto As Integer
        Dim lv_id_presupuesto_actual As Integer
        Dim lv_hay_kit As Boolean
        Dim lv_precio_bst As String
        Dim lv_precio_puntofrances As String
        Dim lv_precio_ast As String
        Dim lv_img_path As String
        Dim lv_img As String
        Dim lv_precio_alema As String
        Dim lv_ancho_aux As String
        Dim lv_unidad As String
        Dim lv_nombre_fabricante As String
        Dim nombre_catalogo As String
        Dim lv_fabricante As String
        Dim dr_nuevaLinea As DataRow
        Dim lv_descripcion_f As String
        Dim lv_img_path_cat1 As String
        Dim lv_documento As String
        Dim lv_alto_original As String
        Dim lv_fondo_original As String
        Dim lv_ancho_original As String
        Dim lv_descripcion_documento As String
        Dim lv_imagen_byte() As Byte = Nothing
        Dim lv_copia_manual As Boolean
        lv_copia_manual = False
        Dim lv_alto_orig As Object
        lv_alto_orig = Nothing
        Dim lv_precio_brico As String
        Dim lv_precio As String
        Dim lv_img_cat1 As String
        Dim lv_img_cat2 As String
        Dim lv_anagrama_txt As String
        Dim lv_precio_ali As String
        Dim lv_ancho_aux_f As String
        Dim lv_ancho_aux_a As String
        Dim lv_descripcion_a As String
        Dim lv_alto_aux_f As String
        Dim lv_resumen_orig As String

        Dim lv_anagrama As Object = Nothing
        Dim ihVIPP As Integer = 0
        Dim l_id_familia_asiento As Integer = 0
        Dim l_modo_ensamblado As String = AppStrings.ConfigTexts.GetString(741581135)
        Dim lv_config_acabado As String = AppGlobals.TitleTexts.GetString(741581151)
        Dim current_linea_padre As Integer = 0
        Dim l_contenedor_etiqueta As Boolean = True
        Dim lv_lote_familia As String = AppStrings.ConfigTexts.GetString(741581135)
        Dim lv_imputacion_mat_es_tienda As Boolean = True
        Dim lv_consecutivo_linea_presupuesto As Integer = 0
        Dim lv_datos_pieza As String = AppGlobals.CaptionTexts.GetString(741581123)

        Dim lv_3er_idioma As String
        Dim lv_margen_txt As String
        Dim lv_acabado_altura_gtia As String
        Dim lv_cantidad_unidades As Integer

        Dim lv_modo_entrada As String = AppStrings.ConfigTexts.GetString(741581135)
        Dim lv_descripcion As String = AppGlobals.TitleTexts.GetString(741581151)
        Dim lv_resumen As String = AppGlobals.PromptTexts.GetString(741581147)
        Dim lv_ancho As String = AppStrings.SqlTexts.GetString(741581131)
        Dim lv_alto As String = AppGlobals.QueryTexts.GetString(741581135)
        Dim lv_fondo As String = AppGlobals.MessageTexts.GetString(741581149)
        Dim lv_precio_unidad As Double = 0

        Dim lv_resumen_kit As String
        Dim ih As Integer
        Dim ms As MemoryStream
        Dim ctr_acabado As Control

        Try

            ' The panel values are copied into locals first. lv_descripcion takes panel.resumen
            ' and lv_resumen takes panel.descripcion. The row writes below depend on this pairing,
            ' so keep it when changing either one.
            lv_consecutivo_linea_presupuesto = panel.id_entidad

            lv_datos_pieza = panel.codigo

            lv_modo_entrada = panel.tipo

            lv_descripcion = panel.resumen

            lv_resumen_orig = panel.resumen_orig


            lv_resumen = panel.descripcion
            lv_ancho = panel.ancho
            lv_alto = panel.alto
            lv_fondo = panel.fondo

            ' panel.precio is held as a Double. Assigning it to the String price locals below
            ' formats it with the current culture before cambioSeparadorDec receives it.
            lv_precio_unidad = panel.precio

            ' The reload runs only when the dataset already has the table named by this lookup.
            ' DataTableCollection returns Nothing for a name it does not hold.
            If Not AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.CaptionTexts.GetString(741581136)) Is Nothing Then
                ' Fill adds to whatever rows the table already holds, so the rows are cleared
                ' first. Otherwise lines loaded for an earlier catalogue would stay next to those
                ' of _budgetId.
                AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.MessageTexts.GetString(741581137)).Clear()
                ' _budgetId is an Integer, so only digits are concatenated into the query text.
                ' The new adapter replaces the shared gg_ad on every call.
                AppGlobals.AppData.gg_ad = New OleDbDataAdapter(AppStrings.ConfigTexts.GetString(741580870) & _budgetId & AppGlobals.ErrorTexts.GetString(741580894), AppGlobals.AppData.gg_cnLanneRix)
                ' Fill runs the query over gg_cnLanneRix and loads its rows into the table named
                ' by this lookup. If the connection is closed, Fill opens it and closes it again.
                AppGlobals.AppData.gg_ad.Fill(AppGlobals.AppData.gg_dsLineasDetalle, AppStrings.SqlTexts.GetString(741581159))
            End If

            ' The new row is unattached, like the one from BuildDetailRow.
            dr_nuevaLinea = AppGlobals.AppData.gg_dsLineasDetalle.Tables(AppGlobals.LabelTexts.GetString(741581164)).NewRow

            ' lv_id_linea is the id getMaxID returns for this line. It is written first among the
            ' row's columns.
            lv_id_linea = DataLayer.DL_General.getMaxID(AppStrings.MiscTexts.GetString(741581136), AppGlobals.PromptTexts.GetString(741581141), AppGlobals.AppData.gg_cnLanneRix)


            lv_catalogo = AppStrings.SqlTexts.GetString(741581131)

            lv_fabricante_catalogo = g_fabricante_catalogo
            lv_nombre_fabricante = AppGlobals.ErrorTexts.GetString(741581146)
            ' The text before the first match of one looked-up text becomes lv_fabricante. The
            ' text after the first match of another becomes nombre_catalogo. For a 10-character
            ' value with a match at index 3, lv_fabricante is characters 0 to 2 and
            ' nombre_catalogo starts at index 4. If the first lookup is absent, IndexOf gives -1,
            ' Substring(0, -1) throws ArgumentOutOfRangeException, and the save ends in the Catch.
            ' If only the second is absent, -1 + 1 = 0 and nombre_catalogo is the whole value.
            If lv_fabricante_catalogo.Length > 0 Then
                lv_fabricante = lv_fabricante_catalogo.Substring(0, lv_fabricante_catalogo.IndexOf(AppGlobals.QueryTexts.GetString(741581261)))
                nombre_catalogo = lv_fabricante_catalogo.Substring(lv_fabricante_catalogo.IndexOf(AppStrings.MiscTexts.GetString(741581263)) + 1)
            Else
                lv_fabricante = AppStrings.ConfigTexts.GetString(741581135)
                nombre_catalogo = AppGlobals.TitleTexts.GetString(741581151)
            End If

            ' getIdCatalogo receives either the name split off above or, when
            ' g_fabricante_catalogo is empty, the looked-up default.
            id_catalogo_aux = DataLayer.DL_General.getIdCatalogo(nombre_catalogo)

            ' Both lv_ancho_aux_f and lv_ancho_aux_a receive panel.codigo, and lv_descripcion_a
            ' receives panel.resumen. Each is written to a separate column.
            lv_ancho_aux_f = lv_datos_pieza
            lv_ancho_aux_a = lv_datos_pieza
            lv_descripcion_a = lv_descripcion
            lv_alto_aux_f = AppGlobals.MessageTexts.GetString(741581149)

            ' lv_cantidad holds lv_resumen, which came from panel.descripcion.
            lv_cantidad = lv_resumen
            lv_descripcion_f = AppGlobals.ErrorTexts.GetString(741581146)
            lv_alto_aux = lv_alto
            lv_ancho_aux = lv_ancho
            lv_fondo_aux = lv_fondo
            ' The _original dimensions equal the panel dimensions at the time of saving, so both
            ' sets of columns get the same values.
            lv_alto_original = lv_alto
            lv_ancho_original = lv_ancho
            lv_fondo_original = lv_fondo
            lv_anagrama_pais = AppGlobals.TitleTexts.GetString(741581199)
            lv_id_presupuesto_actual = _budgetId
            lv_consecutivo_linea_padre_presupuesto = 0
            lv_id_estado = 0
            lv_orden_linea = 0
            lv_codigo_punto_encuentro = 0
            ' id_frances_insert holds a third getMaxID result, kept as a String.
            id_frances_insert = DataLayer.DL_General.getMaxID(AppStrings.SqlTexts.GetString(741581170), AppGlobals.ErrorTexts.GetString(741581118), AppGlobals.AppData.gg_cnLanneRix)
            lv_cantidad_unidades = 1
            lv_sin_stock = False
            lv_traslado = False
            lv_asiento = False
            lv_hay_tapas = False
            lv_hay_kit = False
            lv_modo_entrada_manual = False
            lv_lacado_base = AppStrings.MiscTexts.GetString(741581125)
            lv_lacado_base_txt = AppGlobals.ErrorTexts.GetString(741581146)
            lv_acabado_altura_gtia = AppGlobals.CaptionTexts.GetString(741581123)
            ' lv_precio, lv_precio_bst and lv_precio_ali all take the panel price. The other price
            ' locals are looked-up texts.
            lv_precio = lv_precio_unidad
            lv_codigo_proveedor = AppStrings.MiscTexts.GetString(741581142)
            lv_precio_puntofrances = AppGlobals.ErrorTexts.GetString(741581156)
            lv_precio_alema = AppGlobals.CaptionTexts.GetString(741581166)
            lv_precio_bst = lv_precio_unidad
            lv_precio_ast = AppStrings.MiscTexts.GetString(741581142)
            lv_precio_ali = lv_precio_unidad
            lv_precio_brico = AppGlobals.MessageTexts.GetString(741581141)
            lv_unidad = AppGlobals.LabelTexts.GetString(741581137)
            lv_3er_idioma = AppStrings.MiscTexts.GetString(741581142)
            lv_margen_txt = AppGlobals.ErrorTexts.GetString(741581156)

            ' If the picture box holds an image, it is re-encoded as JPEG whatever its source
            ' format, and ToArray copies the written bytes. With no image, lv_imagen_byte stays
            ' Nothing and the row gets DBNull.
            ms = New MemoryStream

            If panel.GetPboxImagen().Image IsNot Nothing Then
                panel.GetPboxImagen().Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                lv_imagen_byte = ms.ToArray()
            End If

            lv_resumen_kit = AppGlobals.MessageTexts.GetString(741581583)

            'recuperar las configuraciones de acabado de las tachas

            ih = 0
            ' Each control in the selected-finishes panel is cast to PanelAcabadoSel. A control of
            ' another type makes CType throw and ends the whole save. Three strings grow together:
            ' lv_acabado gets each lblAcabado text, lv_acabado_altura_gtia gets m_posicion_opcion,
            ' and lv_config_acabado gets ih followed by m_posicion. Each is followed by a
            ' looked-up text. With two panels, ih is 0 and then 1, and it ends at 2.
            For Each ctr_acabado In panel.GetFlPanelAcabadosSel().Controls

                ' One panel with m_no_pasa_presupuesto is enough to set lv_copia_manual. Nothing
                ' resets it inside the loop.
                If CType(ctr_acabado, PanelAcabadoSel).m_no_pasa_presupuesto Then
                    lv_copia_manual = True
                End If

                ' The looked-up text appended after each label is the one tested after the loop.
                lv_acabado = lv_acabado & CType(ctr_acabado, PanelAcabadoSel).lblAcabado.Text & AppGlobals.TitleTexts.GetString(741581124)

                lv_acabado_altura_gtia = lv_acabado_altura_gtia & CType(ctr_acabado, PanelAcabadoSel).m_posicion_opcion & AppGlobals.TitleTexts.GetString(741581155)
                lv_config_acabado = lv_config_acabado & ih & AppGlobals.TitleTexts.GetString(741581141) & CType(ctr_acabado, PanelAcabadoSel).m_posicion & AppGlobals.TitleTexts.GetString(741581155)

                ih = ih + 1

            Next

            ' After trimming, if the last match of the looked-up text starts at the final index,
            ' that one character is dropped and the result is trimmed again. For a trimmed length
            ' of 12 with the match at index 11, 11 + 1 = 12, so Substring(0, 11) is kept. The
            ' check runs once, and an empty lv_acabado skips it.
            If (lv_acabado.Trim.Length > 0) Then
                If (lv_acabado.Trim.LastIndexOf(AppGlobals.PromptTexts.GetString(741580903)) + 1 = lv_acabado.Trim.Length) Then
                    lv_acabado = lv_acabado.Trim.Substring(0, lv_acabado.Trim.Length - 1).Trim
                End If
            End If

            lv_descripcion_documento = AppStrings.ConfigTexts.GetString(741581135)
            lv_familia = AppGlobals.TitleTexts.GetString(741581151)
            lv_anagrama_txt = AppGlobals.PromptTexts.GetString(741581133)
            lv_img_path = AppStrings.SqlTexts.GetString(741581164)
            lv_img = AppGlobals.QueryTexts.GetString(741581146)
            lv_img_cat2 = AppGlobals.MessageTexts.GetString(741581141)
            lv_img_cat1 = AppGlobals.LabelTexts.GetString(741581137)
            ' lv_documento is panel.codigo followed by a looked-up text.
            lv_documento = lv_datos_pieza & AppStrings.SqlTexts.GetString(741581697)
            lv_img_path_cat1 = AppGlobals.CaptionTexts.GetString(741581166)
            l_contenedor_etiqueta = True

            ' As in BuildDetailRow, each assignment converts to the column's DataType. A value
            ' that cannot be converted throws and stops the save before AddCatalogEntry.
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581146)) = lv_id_linea
            dr_nuevaLinea(AppGlobals.PromptTexts.GetString(741581754)) = lv_catalogo
            dr_nuevaLinea(AppGlobals.QueryTexts.GetString(741581272)) = lv_fabricante_catalogo
            ' Me.g_nombre_catalogo is the form's field. The name split out of
            ' g_fabricante_catalogo is used only for id_catalogo_aux.
            dr_nuevaLinea(AppGlobals.LabelTexts.GetString(741580881)) = Me.g_nombre_catalogo
            dr_nuevaLinea(AppStrings.ConfigTexts.GetString(741581247)) = id_catalogo_aux
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581153)) = lv_ancho_aux_f
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581179)) = lv_ancho_aux_a
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581182)) = lv_descripcion_a
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581265)) = lv_resumen_orig
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581159)) = lv_alto_aux_f
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581179)) = lv_cantidad
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581168)) = lv_descripcion_f
            ' All six dimension values pass through DL_General.cambioSeparadorDec before being
            ' stored.
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581178)) = DataLayer.DL_General.cambioSeparadorDec(lv_alto_aux)
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581229)) = DataLayer.DL_General.cambioSeparadorDec(lv_ancho_aux)
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581182)) = DataLayer.DL_General.cambioSeparadorDec(lv_fondo_aux)
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581187)) = DataLayer.DL_General.cambioSeparadorDec(lv_alto_original)
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581068)) = DataLayer.DL_General.cambioSeparadorDec(lv_ancho_original)
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581266)) = DataLayer.DL_General.cambioSeparadorDec(lv_fondo_original)
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581272)) = lv_anagrama_pais
            ' This is the same _budgetId that selected the rows just reloaded, so the new line
            ' belongs to that set.
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581174)) = _budgetId
            dr_nuevaLinea(AppGlobals.QueryTexts.GetString(741581229)) = lv_consecutivo_linea_padre_presupuesto
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581711)) = lv_id_estado
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581070)) = lv_orden_linea
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581061)) = lv_codigo_punto_encuentro
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581141)) = id_frances_insert
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581259)) = lv_cantidad_unidades
            dr_nuevaLinea(AppGlobals.PromptTexts.GetString(741581254)) = lv_sin_stock
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581085)) = lv_asiento
            dr_nuevaLinea(AppGlobals.LabelTexts.GetString(741581135)) = lv_traslado
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581192)) = lv_hay_tapas
            dr_nuevaLinea(AppStrings.ConfigTexts.GetString(741581061)) = lv_hay_kit
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581090)) = lv_modo_entrada_manual
            dr_nuevaLinea(AppGlobals.QueryTexts.GetString(741581398)) = lv_lacado_base
            dr_nuevaLinea(AppGlobals.LabelTexts.GetString(741581751)) = lv_lacado_base_txt
            ' The accumulated strings are trimmed only here, when written, and in the
            ' lv_config_acabado write further down.
            dr_nuevaLinea(AppGlobals.ErrorTexts.GetString(741581085)) = lv_acabado_altura_gtia.Trim
            ' The prices also pass through cambioSeparadorDec, including the Double-derived texts
            ' in lv_precio, lv_precio_bst and lv_precio_ali.
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581171)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio)
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581077)) = lv_codigo_proveedor
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581065)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_puntofrances)
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581175)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_alema)
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581073)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_bst)
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581063)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_ast)
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581087)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_ali)
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581076)) = DataLayer.DL_General.cambioSeparadorDec(lv_precio_brico)
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581075)) = lv_unidad
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581092)) = lv_3er_idioma
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581290)) = lv_margen_txt
            ' DBNull.Value is stored when the picture box had no image.
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581098)) = IIf(lv_imagen_byte Is Nothing, DBNull.Value, lv_imagen_byte)
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581087)) = lv_resumen_kit
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581102)) = lv_acabado
            dr_nuevaLinea(AppStrings.ConfigTexts.GetString(741581083)) = lv_descripcion_documento
            dr_nuevaLinea(AppGlobals.PromptTexts.GetString(741581085)) = AppStrings.MiscTexts.GetString(741581125)
            ' These columns start at 0 for every line saved from a panel.
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581097)) = 0
            dr_nuevaLinea(AppStrings.MiscTexts.GetString(741581290)) = 0
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581710)) = 0
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581286)) = 0
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581056)) = 0
            dr_nuevaLinea(AppStrings.SqlTexts.GetString(741581091)) = lv_documento
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581099)) = 0
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581110)) = l_modo_ensamblado
            dr_nuevaLinea(AppGlobals.TitleTexts.GetString(741581101)) = lv_config_acabado.Trim
            dr_nuevaLinea(AppGlobals.ErrorTexts.GetString(741581116)) = current_linea_padre
            ' l_contenedor_etiqueta is written to two columns and is True on this path.
            dr_nuevaLinea(AppGlobals.MessageTexts.GetString(741581732)) = l_contenedor_etiqueta
            dr_nuevaLinea(AppGlobals.PromptTexts.GetString(741581402)) = l_contenedor_etiqueta
            dr_nuevaLinea(AppGlobals.CaptionTexts.GetString(741581113)) = lv_copia_manual
            dr_nuevaLinea(AppGlobals.LabelTexts.GetString(741581377)) = lv_imputacion_mat_es_tienda

            ' The row is unattached when passed here, so whether it reaches the table depends on
            ' AddCatalogEntry.
            AddCatalogEntry(dr_nuevaLinea)

        Catch ex As Exception
            ' The failure is only logged, with the method name from ex.TargetSite. The caller is
            ' not told, and the line is not passed on.
            DataLayer.DL_General.escribirFicheroLog(AppGlobals.TitleTexts.GetString(741581121) + ex.TargetSite.Name + AppGlobals.PromptTexts.GetString(741581151) + ex.ToString)
        End Try
    End Sub

#End Region

End Class
End Namespace
