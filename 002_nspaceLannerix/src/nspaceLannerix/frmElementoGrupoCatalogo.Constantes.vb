Namespace nspaceLannerix
''' <summary>
''' Constants of the element/group window that no file declares. A column, table or control-type
''' name holds the name its use gives; a separator holds what its name says; the window's messages
''' are texts the program hides and stay empty.
''' </summary>
Partial Class frmElementoGrupoCatalogo
#Region "Líneas de detalle (gg_dsLineasDetalle)"
    Friend Const TABLA_LINEA_DETALLE As String = "lineas_detalle"
    Friend Const KEY_id_elemento As String = "id_elemento"
    Friend Const KEY_id_elemento_orig As String = "id_elemento_orig"
    Friend Const KEY_id_entidad As String = "id_entidad"
    Friend Const KEY_id_padre As String = "id_padre"
    Friend Const KEY_id_subgrupo As String = "id_subgrupo"
    Friend Const KEY_nombre As String = "nombre"
    Friend Const KEY_nombre_entidad As String = "nombre_entidad"
    Friend Const KEY_tabla_relacionada As String = "tabla_relacionada"
    Friend Const KEY_style As String = "style"
    Friend Const KEY_res As String = "res"
    Friend Const KEY_res_facelem As String = "res_facelem"
    Friend Const KEY_acabados As String = "acabados"
    Friend Const KEY_descripcion As String = "descripcion"
    Friend Const KEY_esderecho As String = "esderecho"
    Friend Const KEY_ancho As String = "ancho"
    Friend Const KEY_alto As String = "alto"
    Friend Const KEY_fondo As String = "fondo"
    Friend Const KEY_precio As String = "precio"
    Friend Const KEY_punto As String = "punto"
    Friend Const KEY_precio_confart As String = "precio_confart"
    Friend Const KEY_precio_coniva As String = "precio_coniva"
    ''' <summary>
    ''' CAMPO_descripcion, CAMPO_Ancho and CAMPO_Alto hold the same text as KEY_descripcion,
    ''' KEY_ancho and KEY_alto.
    ''' </summary>
    Friend Const CAMPO_descripcion As String = "descripcion"
    Friend Const CAMPO_Ancho As String = "ancho"
    Friend Const CAMPO_Alto As String = "alto"
    Friend Const CAMPO_posx As String = "posx"
    Friend Const CAMPO_posy As String = "posy"
    Friend Const CONTROL_LINEADETALLEGRUPO As String = "LineaDetalleGrupos"
    Friend Const CONTROL_LINEADETALLEELEMENTO As String = "LineaDetalleElementos"
    Friend Const CONTROL_LINEADETALLETEXTO As String = "LineaDetalleTexto"
#End Region

#Region "Catálogo"
    ''' <summary>
    ''' The text ends with an opening single quote, so a caller appends the code and then
    ''' COMILLA_SIMPLE to close the literal.
    ''' </summary>
    Friend Const SQL_ID_ENTIDAD_GRUPO As String = "SELECT id_entidad FROM grupos WHERE codigo = '"
    ''' <summary>
    ''' Unlike the group query above, this one ends after "= " with no quote, so the id is appended
    ''' as a bare number.
    ''' </summary>
    Friend Const SQL_IMAGEN_GRUPO As String = "SELECT imagen FROM imagenes WHERE id_entidad = "
    ''' <summary>
    ''' Holds the same text as KEY_acabados.
    ''' </summary>
    Friend Const gc_ds_acabado As String = "acabados"
    ''' <summary>
    ''' The leading dot is included, so the extension is appended straight after a file name.
    ''' </summary>
    Friend Const EXTENSION_ZIP As String = ".zip"
    Friend Const gc_fuente_LATO_REGULAR_TFF As String = "Lato"
    Friend Const gc_lbl_descuento As String = "lbl_descuento"
    Friend Const gc_lbl_rdescuento As String = "lbl_rdescuento"
    ' Opening options (Lannerix opens the window with CStr(0) for an element, CStr(1) for a group).
    Friend Const gc_opcion_A_Grupo As String = "1"
    Friend Const gt_btE As String = "ucPIE"
    Friend Const gt_btG As String = "ucPIG"
    ''' <summary>
    ''' gt_tipoElemento and gt_elemento both hold "2", so a test against either matches the same
    ''' values, while gt_tipoGrupo is "3".
    ''' </summary>
    Friend Const gt_tipoElemento As String = "2"
    Friend Const gt_elemento As String = "2"
    Friend Const gt_tipoGrupo As String = "3"
#End Region

#Region "Separadores y textos"
    ''' <summary>
    ''' CARACTER_SEPARADOR and gt_pyc are both ";", so text split on one also splits on the other.
    ''' </summary>
    Friend Const CARACTER_SEPARADOR As String = ";"
    Friend Const CARACTER_GUION_BAJO As String = "_"
    Friend Const COMILLA_SIMPLE As String = "'"
    ''' <summary>
    ''' The space on each side means joining a name, IGUAL and a value gives, for example, "codigo =
    ''' 5".
    ''' </summary>
    Friend Const IGUAL As String = " = "
    Friend Const gt_valBlanco As String = ""
    Friend Const gt_punto As String = "."
    Friend Const gt_pyc As String = ";"
    Friend Const gc_com As String = ","
    Friend Const gt_varEstrella As String = "*"
    Friend Const gc_tag_lannerix_saber As String = "@"
    Friend Const gc_tag_lannerix_acabado As String = "#"
    Friend Const gc_tag_precioDTO As String = "%"
    Friend Const gt_tipoPara As String = ""
    Friend Const gt_val_res As String = ""
    Friend Const gc_var_res As String = ""
    ''' <summary>
    ''' gt_tipo_res, gc_tipo_res and gc_res_par all hold "RES".
    ''' </summary>
    Friend Const gt_tipo_res As String = "RES"
    Friend Const gc_tipo_param As String = "PARAM"
    Friend Const gc_tipo_res As String = "RES"
    ''' <summary>
    ''' gc_par_nombre_local and gc_ref_par both hold "REF".
    ''' </summary>
    Friend Const gc_par_nombre_local As String = "REF"
    Friend Const gc_ref_par As String = "REF"
    Friend Const gc_res_par As String = "RES"
    Friend Const ID_PRESUPUESTO As String = "presupuesto"
    Friend Const DESCRIPCION_PRESUPUESTO As String = ""
    ''' <summary>
    ''' The trailing ": " lets appended text read after the class name, as in
    ''' "frmElementoGrupoCatalogo: " followed by a message.
    ''' </summary>
    Friend Const CLASS_NAME As String = "frmElementoGrupoCatalogo: "
    ''' <summary>
    ''' A Const may be built from another Const, so this one and the two gc_me_ constants below that
    ''' use CLASS_NAME are fixed at compile time to the same text.
    ''' </summary>
    Friend Const l_control As String = CLASS_NAME
    Friend Const gc_me_catch As String = " : "
    ''' <summary>
    ''' vbTab is itself a constant, which is what allows TAB to be declared Const.
    ''' </summary>
    Friend Const TAB As String = vbTab
    Friend Const gc_me_bt_guardar_Click As String = CLASS_NAME
    Friend Const gc_me_calcularPrecioGrupoAcabado As String = CLASS_NAME
    Friend Const gc_me_recuperarParametros As String = ""
    Friend Const TOOLTIP_CATALOGO As String = ""
    Friend Const gt_descuentos As String = ""
    Friend Const gt_si_acc_crear As String = ""
    Friend Const gt_msg_a_elemento As String = ""
    Friend Const gt_msg_a_grupo As String = ""
    Friend Const gt_msg_crear_producto_lannerix As String = ""
    Friend Const gt_msg_desea_continuar_2 As String = ""
#End Region
End Class
End Namespace
