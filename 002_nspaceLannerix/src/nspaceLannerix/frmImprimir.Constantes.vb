Namespace nspaceLannerix
''' <summary>
''' The names the report viewer uses and no file declares. The kinds of listing are the ones the
''' print options set in g_tipo_Listado and the e-mail window takes as g_opcion; the company's name
''' and e-mail come from EMPRESA; a quote's sends are logged in tbl_log_email_pedido (the table the
''' e-mail log window lists). The queries, tables and columns of the simple listing and of the
''' supplier's checks are nowhere in the files and stay empty: those jobs stop at their first query
''' and log it, as their Catch does.
''' </summary>
Partial Public Class frmImprimir
    ' Kinds of listing.
    Friend Const g_Listado_presupuesto As String = "presupuestos"
    ''' <summary>
    ''' The simple listing's name is the only kind written with a space and capitals. The constant
    ''' that aliases it a few lines below stays equal to it, so changing this text changes both.
    ''' </summary>
    Friend Const g_Listado_presupuestoSimple As String = "Listado simple"
    Friend Const g_Listado_oferta_aceptada As String = "oferta_aceptada"
    Friend Const g_Listado_nota_entrega_sc As String = "notas_entrega"
    Friend Const g_Listado_entrega_a_cuenta As String = "entrega_cuenta"
    Friend Const g_Listado_pedido_cab As String = "pedidos"
    ''' <summary>
    ''' Despite the cmd_ prefix, this holds the listing name and not a query. It compares equal to
    ''' g_Listado_presupuestoSimple.
    ''' </summary>
    Friend Const cmd_listado_presupuesto_Simple As String = g_Listado_presupuestoSimple
    ' Export dialogs.
    Friend Const g_pdf_file As String = "PDF (*.pdf)|*.pdf"
    ''' <summary>
    ''' This is the extension without its leading dot, and it matches the *.pdf pattern in the
    ''' filter above.
    ''' </summary>
    Friend Const g_str_pdf As String = "pdf"
    Friend Const g_excel_filter As String = "Word (*.doc)|*.doc"
    ''' <summary>
    ''' This matches the *.doc pattern of the filter above, written without the dot.
    ''' </summary>
    Friend Const g_pedidos_abrev As String = "doc"
    ' The company and its e-mail.
    Friend Const g_cmd_empresa_vacio As String = "SELECT * FROM EMPRESA"
    ''' <summary>
    ''' The table, counter and e-mail counter names all resolve to this one literal. Editing it
    ''' moves all three aliases below to the same new table.
    ''' </summary>
    Friend Const g_tbl As String = "EMPRESA"
    Friend Const g_tbl_empresa As String = g_tbl
    Friend Const g_tbl_Contadores As String = g_tbl
    Friend Const g_tbl_empresa_email_contador As String = g_tbl
    Friend Const g_campo_empresa As String = "Nombre"
    ''' <summary>
    ''' This aliases the company-name column, so it reads Nombre as well.
    ''' </summary>
    Friend Const g_campo_contador_num As String = g_campo_empresa
    Friend Const g_campo_empresa_email As String = "EmailEmpresa"
    ''' <summary>
    ''' Both aliases below resolve to EmailEmpresa. Changing that column name changes all three.
    ''' </summary>
    Friend Const g_campo_valor_Texto As String = g_campo_empresa_email
    Friend Const g_Valor_Fecha As String = g_campo_empresa_email
    ' A quote sent by e-mail: the log of sends ("INSERT ... VALUES ('id', 'date', 'e-mail', 'order')").
    Friend Const cmd_num_emails As String = "SELECT COUNT(*) FROM tbl_log_email_pedido WHERE ref_pedido = "
    ''' <summary>
    ''' The insert is assembled as this prefix, then each value joined by the separator, then the
    ''' closing text. For values A, B, C and D that gives "... VALUES ('A', 'B', 'C', 'D')", so the
    ''' values must come in the column order listed here.
    ''' </summary>
    Friend Const g_cmd_insert_historico_email As String = "INSERT INTO tbl_log_email_pedido (ref_pedido, fecha, email, ricambio) VALUES ('"
    ''' <summary>
    ''' The separator closes one quoted value and opens the next, so the first value's opening quote
    ''' comes from the prefix and the last one's closing quote comes from the constant below.
    ''' </summary>
    Friend Const g_campo_separador As String = "', '"
    Friend Const g_campo_separador_ult_campo As String = "')"
    Friend Const g_separador_email As String = " - "
    Friend Const g_email As String = "Correo electrónico"
    Friend Const rec_empresa As String = "[EMPRESA]"
    Friend Const rec_num_pres As String = "[PRESUPUESTO]"
    Friend Const rec_empresa_comercial As String = "[EMAIL]"
    Friend Const rec_fabricante As String = "[FABRICANTE]"
    Friend Const cmd_existe_mensaje_email As String = ""
    Friend Const cmd_codigo_pedido As String = ""
    Friend Const cmd_marcar_presupuesto_enviado As String = ""
    ' The supplier's checks.
    Friend Const g_cmd_prov_comprobacion As String = ""
    Friend Const g_cmd_prov_base As String = ""
    Friend Const g_campo_where_arrob2 As String = ""
    ''' <summary>
    ''' These two literals repeat "fabricantes" separately rather than aliasing g_fabricantes.
    ''' Changing g_fabricantes moves the three aliases that follow it but not these.
    ''' </summary>
    Friend Const g_fabricantes_comprobacion As String = "fabricantes"
    Friend Const g_empresa_email_comprobacion As String = "fabricantes"
    Friend Const g_fabricantes As String = "fabricantes"
    Friend Const g_direcciones As String = g_fabricantes
    Friend Const g_contador As String = g_fabricantes
    Friend Const g_empresa_email As String = g_fabricantes
    ''' <summary>
    ''' The singular and the plural are separate literals, and they differ only in the final "s" and
    ''' in capitalisation.
    ''' </summary>
    Friend Const g_empresas_single As String = "Fabricante"
    Friend Const g_id_empresas As String = "Fabricantes"
    Friend Const g_campo_empresa_email_p As String = ""
    Friend Const g_campo_tel_fax_mail_p As String = ""
    Friend Const g_campo_fax_p As String = ""
    Friend Const g_campo_condiciones_p As String = ""
    Friend Const g_campo_NIF_p As String = ""
    ' Messages.
    Friend Const g_Aviso_Text As String = "Aviso"
    Friend Const msg_sin_email_configurado As String = "No hay ningún correo electrónico de empresa configurado."
    Friend Const msg_presupuesto_enviado_con_anterioridad As String = "Este presupuesto ya se ha enviado por correo electrónico. ¿Desea enviarlo de nuevo?"
    ''' <summary>
    ''' The reason texts end in ". " so several can be joined one after another into a single
    ''' message.
    ''' </summary>
    Friend Const msg_contacto_inexistente As String = "No tiene contacto. "
    Friend Const msg_email_incorrecto As String = "Su correo electrónico es incorrecto. "
    Friend Const msg_email_inexistente As String = "No tiene correo electrónico. "
    Friend Const msg_telefono_incorrecto As String = "Su teléfono es incorrecto. "
    Friend Const msg_telefono_inexistente As String = "No tiene teléfono. "
    Friend Const msg_pers_contacto_incorrecto As String = "Su persona de contacto es incorrecta. "
    Friend Const msg_pers_contacto_inexistente As String = "No tiene persona de contacto. "
    ''' <summary>
    ''' The text is identical to msg_email_incorrecto, and the next one is identical to
    ''' msg_email_inexistente. Each is a separate constant, so editing one leaves its twin
    ''' unchanged.
    ''' </summary>
    Friend Const msg_correo_incorrecto As String = "Su correo electrónico es incorrecto. "
    Friend Const msg_correo_inexistente As String = "No tiene correo electrónico. "
    ''' <summary>
    ''' The trailing colon and space leave room for text to be appended after it.
    ''' </summary>
    Friend Const msg_el_prov As String = "El proveedor: "
    Friend Const msg_prov_incorrecto As String = "Proveedor incorrecto"
    Friend Const msg_prov_correo_incorrecto As String = "Correo del proveedor incorrecto"
    Friend Const msg_seleccionar_otro_prov As String = "Seleccione otro proveedor."
    Friend Const msg_prov_incorrecto_con_varios_motivos_error As String = "El proveedor tiene varios datos incorrectos."
    Friend Const txt_enviar_email As String = "¿Desea enviar el correo electrónico a este destinatario?"
    Friend Const txt_enviar_email_error As String = "Error al enviar el correo electrónico"
    ''' <summary>
    ''' The success and failure texts both end in " a " so the recipient can be appended.
    ''' </summary>
    Friend Const txt_email_enviado_ok As String = "Correo electrónico enviado a "
    Friend Const txt_email_enviado_ok_error As String = "No se ha podido enviar el correo electrónico a "
    ''' <summary>
    ''' This ends in "de " so a name can be appended.
    ''' </summary>
    Friend Const txt_solicitud_oferta As String = "Solicitud de oferta de "
    Friend Const y_Punto As String = "."
    ''' <summary>
    ''' This text already starts with its own period, so appending y_Punto before it would give two
    ''' periods.
    ''' </summary>
    Friend Const y_solicitalo_de_nuevo As String = ". Inténtelo de nuevo."
    ' The simple listing (nowhere in the files).
    Friend Const subinforme_rpt As String = ""
    Friend Const cmd_lista_pres As String = ""
    Friend Const g_tbl_lista_pres As String = ""
    Friend Const g_Vista_Presupuesto As String = ""
    Friend Const g_TablaDatosAdjunto As String = ""
    Friend Const g_Fichero_Tmp As String = ""
    Friend Const g_cmd_fabribase As String = ""
    Friend Const g_cmd_presfabri_where As String = ""
    Friend Const cmd_pres_fabric_ref_tbl As String = ""
    Friend Const g_detallePresLista As String = ""
    Friend Const g_CampoNumLinTemp As String = ""
    Friend Const txt_CampoNumLinTemp As String = ""
    Friend Const g_tbl_pres_simple As String = ""
    ''' <summary>
    ''' The thirty-three column names are numbered 01 to 33 and declared together in one statement.
    ''' </summary>
    Friend Const g_col_ps_01 As String = "", g_col_ps_02 As String = "", g_col_ps_03 As String = "", g_col_ps_04 As String = "",
        g_col_ps_05 As String = "", g_col_ps_06 As String = "", g_col_ps_07 As String = "", g_col_ps_08 As String = "",
        g_col_ps_09 As String = "", g_col_ps_10 As String = "", g_col_ps_11 As String = "", g_col_ps_12 As String = "",
        g_col_ps_13 As String = "", g_col_ps_14 As String = "", g_col_ps_15 As String = "", g_col_ps_16 As String = "",
        g_col_ps_17 As String = "", g_col_ps_18 As String = "", g_col_ps_19 As String = "", g_col_ps_20 As String = "",
        g_col_ps_21 As String = "", g_col_ps_22 As String = "", g_col_ps_23 As String = "", g_col_ps_24 As String = "",
        g_col_ps_25 As String = "", g_col_ps_26 As String = "", g_col_ps_27 As String = "", g_col_ps_28 As String = "",
        g_col_ps_29 As String = "", g_col_ps_30 As String = "", g_col_ps_31 As String = "", g_col_ps_32 As String = "",
        g_col_ps_33 As String = ""
    ''' <summary>
    ''' The ten type names run from a to j.
    ''' </summary>
    Friend Const g_tipo_col_a As String = "", g_tipo_col_b As String = "", g_tipo_col_c As String = "", g_tipo_col_d As String = "",
        g_tipo_col_e As String = "", g_tipo_col_f As String = "", g_tipo_col_g As String = "", g_tipo_col_h As String = "",
        g_tipo_col_i As String = "", g_tipo_col_j As String = ""
    Friend Const cmd_tbl_pf_detalle As String = ""
    Friend Const g_Where_Visibleyoculto As String = ""
    Friend Const g_Where_Elementos As String = ""
    Friend Const txt_referencia_alt_fabri As String = ""
    Friend Const g_tbl_pf_detalle_dto As String = "", g_tbl_pf_detalle_tipo As String = "", g_tbl_pf_detalle_desc As String = "",
        g_tbl_pf_detalle_br As String = "", g_tbl_pf_detalle_ServirNum As String = "", g_tbl_pf_detalle_desc_partvis As String = "",
        g_tbl_pf_elem_ref As String = "", g_tbl_pf_elem_desc As String = "", g_tbl_pf_elem_desc_partida As String = "",
        g_tbl_pf_elem_medidas As String = "", g_tbl_pf_elem_color As String = "", g_tbl_pf_id As String = "",
        g_tbl_pf_lista_subtotal As String = "", g_tbl_pf_lista_desc As String = "", g_tbl_pf_lista_uds_prov As String = "",
        cod_tbl_pf_lista_tipopresump As String = ""
    Friend Const g_prop_dto_a As String = "", g_prop_dto_b As String = ""
    Friend Const txt_tipo_linea As String = "", txt_subtotal As String = "", g_only_white_spaces As String = "",
        txt_Total_Suma_total_de_partida As String = "", txt_id_elementop_ As String = "", txt_sufijo_uds As String = ""
    Friend Const cmd_datossubreport As String = "", cmd_empresa_ref_tabla2 As String = "", gg_cmd_datoemprolistados As String = "",
        g_TablaDatosEmpresa As String = "", g_cmd_losproductoselegidos As String = "", g_PedidosProveedorLista As String = "",
        g_cmd_numerodepedidosporprov As String = "", g_CabeceraPedidoLista As String = "", cmd_imagenempresa As String = "",
        g_TablaLogoEmpresa As String = "", cmd_tiempo_suministro As String = "", g_Tiempo_de_suministro As String = "",
        cmd_Fotosproductos As String = "", cmd_loFrotosdelproducto As String = "", g_tablafotos As String = "",
        g_tablafotos_imagen As String = "", cod_tbl_fotos_codElemp As String = "", g_MostrarEmailsCampoCorreo As String = "",
        g_datos_presupuesto_fabricante As String = "", cmd_codigo As String = "", g_Presupuestos_num As String = ""
    Friend Const parameterField_AceptarPresupuesto_txt As String = "", cmd_campoaepresup As String = "",
        parameterField_Enviado_txt As String = "", cmd_cont_Aceptado As String = "",
        parameterField_MostrarTiempoSuministro_txt As String = "", parameterField_MasProveedores_txt As String = "",
        parameterField_SoloEnteros_txt As String = "", parameterField_DecimalesEnPrecios_txt As String = ""
    Friend Const cmd_marcar_presupuesto_pdf_enviado As String = "", cmd_marcar_presupuesto_doc_enviado As String = "",
        cmd_Marcar_doc_pres_excel_env As String = "", cmd_Marcar_pres_prov_vacio As String = ""
End Class
End Namespace
