Namespace nspaceLannerix
''' <summary>
''' Constants, modes and accessors of the catalogue window that no file declares. A column or table
''' name holds the name its use gives; a separator holds what its name says; texts the program
''' hides stay empty.
''' </summary>
Partial Class frmCatalogos
#Region "Columnas y tablas"
    ''' <summary>
    ''' The panel field names match the database field names for codigo and descripcion, so a panel
    ''' value can be read with either constant.
    ''' </summary>
    Friend Const gc_campo_panel_id_entidad As String = "id_entidad"
    Friend Const gc_campo_panel_codigo As String = "codigo"
    Friend Const gc_campo_panel_tipo As String = "tipo"
    Friend Const gc_campo_panel_descripcion As String = "descripcion"
    Friend Const gc_campo_panel_atributo As String = "atributo"
    Friend Const gc_campo_bbdd_codigo As String = "codigo"
    Friend Const gc_campo_bbdd_descripcion As String = "descripcion"
    Friend Const gc_campo_habituales_fot0 As String = "Rows"
    Friend Const gc_campo_habituales_fot1 As String = "Count"
    Friend Const gc_t_grupo As String = "grupo"
    Friend Const CATALOGO_ELEMENTOS As String = "elementos"
    Friend Const tb_COM_ACABADO As String = "acabados"
    ''' <summary>
    ''' tb_COM_AAD and tb_COM_ACABADO hold the same text, so both name one table.
    ''' </summary>
    Friend Const tb_COM_AAD As String = "acabados"
    Friend Const tb_COM_AAD_COD_GUIS As String = "cod_guis"
    ''' <summary>
    ''' Both of these values end in "= " so that a value can be appended. For example,
    ''' tb_COM_IDE_ACABADO &amp; 5 gives "ide_acabado = 5".
    ''' </summary>
    Friend Const tb_COM_IDE_ACABADO As String = "ide_acabado = "
    Friend Const tb_COM_COMBINACIONES_ACABADOS As String = "ide_acabado = "
    Friend Const tb_COM_ACABADO_IDE_ACABADO As String = "ide_acabado"
    Friend Const tb_COM_ACABADO_IDE_ACABADO_AGR As String = "ide_acabado_agr"
    Friend Const tb_COM_ACABADO_IDE_PRIN As String = "ide_prin"
    Friend Const tb_COM_ACABADO_RESTRICCIONES_ATRIB As String = "R"
    Friend Const tb_COM_ACABADO_UNICIDAD As String = "U"
    ''' <summary>
    ''' The selected-lines table and the catalogue-lines table share one name, so code using either
    ''' constant reaches the same table.
    ''' </summary>
    Friend Const TABLA_LINEAS_SELECCIONADAS As String = "lineas_detalle"
    Friend Const TABLA_LINEAS_CATALOGO As String = "lineas_detalle"
    Friend Const TABLA_CATALOGO As String = "catalogo"
    Friend Const IDX_STYLE As String = "style"
    Friend Const IDX_IDESTILO As String = "id_estilo"
    Friend Const IDX_POSICIONES1 As String = "posiciones"
    Friend Const IDX_TRATAMIENTOS As String = "tratamientos"
    Friend Const IDX_TIPOTRATAMIENTO As String = "tipo_tratamiento"
    Friend Const IDX_PRECIO_CATALOGO As String = "precio_catalogo"
    Friend Const IDX_PRECIO As String = "precio"
    Friend Const IDX_PRECIO_ORIGINAL As String = "precio_original"
    Friend Const IDX_DESCATALOGO As String = "descatalogo"
    Friend Const IDX_TOTAL_DESCATALOGO As String = "total_descatalogo"
    Friend Const IDX_TOTAL_IMPORTE As String = "total_importe"
    Friend Const IDX_NUMERO_LINEA As String = "numero_linea"
    Friend Const IDX_CODIGO_ARTICULO As String = "codigo_articulo"
#End Region

#Region "Consultas"
    ''' <summary>
    ''' Each query ends where a value is appended. The COUNT(*) queries return a single number,
    ''' which callers can compare with zero to test existence.
    ''' </summary>
    Friend Const gc_sql_recupera_imagen_x_id As String = "SELECT imagen FROM imagenes WHERE id = "
    Friend Const gc_sql_comprobar_Existencia_Parametrico As String = "SELECT COUNT(*) FROM parametricos WHERE codigo = "
    Friend Const gc_sql_comprobar_Existe_Acabados_Grupo As String = "SELECT COUNT(*) FROM acabados_grupo WHERE codigo = "
    Friend Const gc_sql_recupero_descripcion_grupo As String = "SELECT descripcion FROM grupos WHERE id_entidad = "
    Friend Const gc_sql_recupero_descripcion_grupo_pt2 As String = ""
#End Region

#Region "Separadores y textos"
    Friend Const gc_t_vacio As String = ""
    Friend Const gc_s_vacio As String = ""
    Friend Const gc_s_null As String = ""
    Friend Const gc_t_guion As String = "-"
    ''' <summary>
    ''' gc_s_guion, gc_t_menos and gc_t_menos_pt2 hold a dash with a space on each side, while
    ''' gc_t_guion holds the bare dash.
    ''' </summary>
    Friend Const gc_s_guion As String = " - "
    Friend Const gc_t_menos As String = " - "
    Friend Const gc_t_menos_pt2 As String = " - "
    Friend Const gc_t_falso_guion As String = "_"
    Friend Const gc_t_otro_separador As String = "_"
    ''' <summary>
    ''' VB strings have no escape sequences, so this literal is one backslash. gc_t_ruta_separar_min
    ''' and gc_t_a_barra_ruta both hold the forward slash.
    ''' </summary>
    Friend Const gc_t_ruta_separar As String = "\"
    Friend Const gc_t_ruta_separar_min As String = "/"
    Friend Const gc_t_a_barra_ruta As String = "/"
    Friend Const gc_t_diagonal_espacios As String = " / "
    Friend Const gc_s_coma_espacio As String = ", "
    Friend Const gc_s_punto_coma As String = ";"
    Friend Const gc_s_ceroA As String = ")"
    Friend Const gc_t_cero_puntos As String = ".0"
    Friend Const gc_t_txt_ext As String = ".txt"
    ''' <summary>
    ''' gc_t_falso_txt and gc_t_txt_ext hold the same extension, so either one builds the same file
    ''' name.
    ''' </summary>
    Friend Const gc_t_falso_txt As String = ".txt"
    Friend Const gc_t_alto As String = "ALTO"
    Friend Const gc_t_ancho As String = "ANCHO"
    Friend Const gc_t_fondo As String = "FONDO"
    ''' <summary>
    ''' gc_t_ruta_ancho holds the same text as gc_t_ancho.
    ''' </summary>
    Friend Const gc_t_ruta_ancho As String = "ANCHO"
    Friend Const gc_t_ruta_placas As String = "PLACAS"
    Friend Const gc_t_path As String = "PATH"
    Friend Const gc_t_resumen As String = "RES"
    Friend Const gc_t_res_orig As String = "RES_ORIG"
    Friend Const gc_t_ref_aux As String = "REF_AUX"
    Friend Const gc_t_pvp As String = "PVP: "
    Friend Const gs_POS_OPCION As String = ""
    Friend Const gs_POS_OPCION_SEP As String = ";"
    ''' <summary>
    ''' vbTab is itself a constant, which is why it can initialise a Const.
    ''' </summary>
    Friend Const TABULADOR As String = vbTab
    Friend Const SOBRE As String = "SOBRE"
    Friend Const NO As String = "NO"
    Friend Const NOMBRE_APLICACION As String = "LanneRix"
#End Region

    ' Edit modes of the element-data panel.
    Friend Enum egen_modoadn
        ''' <summary>
        ''' The members take the default values 0 and 1 in this order.
        ''' </summary>
        INSERTAR
        MODIFICAR
    End Enum
    ''' <summary>
    ''' modoAdn and egen_modoFicha repeat the same two members with the same values. They are still
    ''' separate types, so one converts to another only through its underlying integer.
    ''' </summary>
    Friend Enum modoAdn
        INSERTAR
        MODIFICAR
    End Enum
    Friend Enum egen_modoFicha
        INSERTAR
        MODIFICAR
    End Enum

    ' The hidden-string look-up this window's code calls unqualified.
    Private Shared Function Cbq(ByVal id As Integer) As String
        ' The function is Shared, so any instance or shared member of the window can call it
        ' without a qualifier.
        Return Lookup.LookupTables.cbq(id)
    End Function

End Class

''' <summary>The size parameters of the catalogue windows (frmCatalogos, frmCatalogosSimple).</summary>
Friend Module CatalogoParametros
    ''' <summary>
    ''' Reads the parameter file a catalogue entry extracted to the temporary folder: its lines joined
    ''' by ";" go to p_config (empty when the file is missing); p_ref is left as given.
    ''' </summary>
    Friend Sub GetSizeParam(ByVal p_fichero As String, ByRef p_config As String, ByRef p_ref As String)
        ' The If operator evaluates only the branch it picks, so ReadAllLines never runs on a
        ' missing file. ReadAllLines drops the line breaks, so a file holding the lines "10", "20"
        ' gives "10;20", and an empty file gives "".
        p_config = If(IO.File.Exists(p_fichero), String.Join(";", IO.File.ReadAllLines(p_fichero)), "")
    End Sub
End Module

''' <summary>The translation look-up of frmCatalogos.ApplyPanelSelection.vb: hidden text, read from its own empty table.</summary>
Friend NotInheritable Class LBox
    Friend NotInheritable Class Traduccion
        ''' <summary>
        ''' Shared, so every window of the program reads the same table.
        ''' </summary>
        Private Shared ReadOnly Tabla As New Dictionary(Of String, String)
        Friend Shared Function ObtenerTexto(ByVal seccion As String, ByVal clave As String) As String
            Dim texto As String = Nothing
            ' The key joins the section and the key with a dot, so ("menu", "abrir") is looked up
            ' as "menu.abrir". A missing key gives an empty string rather than Nothing, so callers
            ' can concatenate the result without a null check.
            Return If(Tabla.TryGetValue(seccion & "." & clave, texto), texto, "")
        End Function
    End Class
End Class
End Namespace
