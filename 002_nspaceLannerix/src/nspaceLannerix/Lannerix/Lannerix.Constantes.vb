Imports System.Data.OleDb

' The names the quote window's files use and no file declares: the other version's controls, the
' constants, the small name tables and the helpers written from their callers.
Namespace nspaceLannerix
    ''' <summary>
    ''' Module members are in scope throughout the nspaceLannerix namespace without qualification.
    ''' Because they are Const, each value is copied into the calling code when it is compiled, so a
    ''' changed value only reaches code that is rebuilt with it.
    ''' </summary>
    Friend Module LannerixConstantes
        ' Tags of a position code read by ParseFields: "|" splits the items, a line break reads as a comma.
        Friend Const gc_IN_itemFactura As String = "|"
        ''' <summary>
        ''' This is the two-character CR LF pair, so a bare LF in the parsed text does not match it
        ''' and is not read as a comma.
        ''' </summary>
        Friend Const gc_salto_linea As String = vbCrLf
        Friend Const gc_coma As String = ","
        Friend Const gc_pres As String = "PRES"
        Friend Const gc_cant As String = "CANT"
        Friend Const gc_comentarios As String = "COM"
        Friend Const gc_id_item As String = "id_item_factura"
        ''' <summary>
        ''' Leading and trailing spaces let it sit between a preceding condition and an appended
        ''' quote id, for example "id_item_factura = 7" &amp; gc_and &amp; "15" gives
        ''' "id_item_factura = 7 AND id_presupuesto = 15".
        ''' </summary>
        Friend Const gc_and As String = " AND id_presupuesto = "
        Friend Const g_Nombre_LineasTarifa As String = "lineas_tarifa"
        ''' <summary>
        ''' Log entries are built as this header, then a member name, then the separator below and
        ''' the exception text, so each entry's detail starts on its own line.
        ''' </summary>
        Friend Const gc_IdentificarcionSub As String = "Error en: "
        Friend Const gc_separador_cabecera_detalle_log_de_error As String = vbCrLf
    End Module
End Namespace

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Controles de la otra versión (el diseñador no los crea)"
    ''' <summary>
    ''' These WithEvents fields are only declared, so each one stays Nothing until something assigns
    ''' it. Any Handles clause bound to one of them attaches only at that assignment, and using a
    ''' member before then throws NullReferenceException.
    ''' </summary>
    Friend WithEvents CustomerAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IdTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VersionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VatLabel As System.Windows.Forms.Label
    Friend WithEvents PaymentCombo As System.Windows.Forms.ComboBox
    Friend WithEvents ShippingCombo As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Several of these fields keep names in their first form (cm_, cb_, bt, txt, nm) while others
    ''' have English names. Both kinds are referenced by these exact names, so renaming one means
    ''' renaming every use.
    ''' </summary>
    Friend WithEvents cm_comercial As System.Windows.Forms.ComboBox
    Friend WithEvents cm_jefeproducto As System.Windows.Forms.ComboBox
    Friend WithEvents cb_proveedores_Principal As System.Windows.Forms.ComboBox
    Friend WithEvents cb_proveedores_Secundario As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxIdiomas As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxLenguaje_tema As System.Windows.Forms.ComboBox
    Friend WithEvents SalesRepEmailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents cmdCatalogo As System.Windows.Forms.Button
    Friend WithEvents cmdGenerarClicks As System.Windows.Forms.Button
    Friend WithEvents cmdHistorico As System.Windows.Forms.Button
    Friend WithEvents cmdOpenPopupNav As System.Windows.Forms.Button
    Friend WithEvents cmdTriar As System.Windows.Forms.Button
    Friend WithEvents lblCaractCli As System.Windows.Forms.Label
    Friend WithEvents lblCodigoPed As System.Windows.Forms.TextBox
    Friend WithEvents txtRefCli As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumPed As System.Windows.Forms.TextBox
    Friend WithEvents OrderReferenceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SurchargeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btBuscar As System.Windows.Forms.Button
    Friend WithEvents btBuscarRef As System.Windows.Forms.Button
    Friend WithEvents btDatosEmpresa As System.Windows.Forms.Button
    Friend WithEvents btDescuentos As System.Windows.Forms.Button
    Friend WithEvents btFacturas As System.Windows.Forms.Button
    Friend WithEvents btGestionCatalogos As System.Windows.Forms.Button
    Friend WithEvents btIdioma As System.Windows.Forms.Button
    Friend WithEvents nmTotalDto As System.Windows.Forms.TextBox
    Friend WithEvents nmTotalPresupuesto As System.Windows.Forms.TextBox
    Friend WithEvents nmTotalRec As System.Windows.Forms.TextBox
    Friend WithEvents txtPresupuesto As System.Windows.Forms.TextBox
    Friend WithEvents titulo As System.Windows.Forms.TextBox
    Friend WithEvents poblacion As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtClienteDireccion As System.Windows.Forms.TextBox
    Friend WithEvents txtInformeComComercial As System.Windows.Forms.TextBox
    Friend WithEvents cbVenta As System.Windows.Forms.ComboBox
    Friend WithEvents cbEjecucion As System.Windows.Forms.ComboBox
    Friend WithEvents dtpFechaPresup As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPlanPres As System.Windows.Forms.TextBox
    Friend WithEvents txtPieInformacion2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieConcepExtra2 As System.Windows.Forms.TextBox
    Friend WithEvents pnlMenu As System.Windows.Forms.Panel
    Friend WithEvents lblMenu As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnImportarImagenes As System.Windows.Forms.Button
#End Region

#Region "Constantes"
    ' Log headers.
    Private Const cs_clase_error As String = "Error en: "
    ''' <summary>
    ''' Several constants below hold the same "Error en: " header and CR LF separator under
    ''' different names, so log lines look alike whichever pair a method uses.
    ''' </summary>
    Private Const cs_clase_error_ex As String = vbCrLf
    Private Const cs_clase_espacio As String = " "
    Private Const cs_error_insertar As String = " (insertar) "
    Private Const gc_SEPARADOR_ERROR As String = "Error en: "
    Private Const gc_SEPARADOR_ERRORES As String = vbCrLf
    Private Const c_strErrorVB As String = "Error en: "
    Private Const c_strSaltoLinea As String = vbCrLf
    Private Const MSG1_CheckBox_en_ As String = "Error en: "
    Private Const MSG2_mensaje_ As String = vbCrLf
    ''' <summary>
    ''' Unlike the other headers, this one has no trailing space, so an appended member name follows
    ''' the colon directly.
    ''' </summary>
    Private Const g_txt_filtros_busc_deco As String = "Error en:"
    Private Const CadenaBuscarControResize As String = "Error en: "
    Private Const CadenaMenuVariables As String = "Error en: "
    Private Const CadenaQuitarPromocion As String = "Error en: "
    Private Const CadenaPuntoDosPuntos As String = ": "
    ''' <summary>
    ''' This is a name held as plain text, and renaming a member does not update a string constant.
    ''' </summary>
    Private Const gc_CONTROL_CAMBIO_CONTENIDO As String = "OnFieldChanged"

    ' Customers and salespeople (Lannerix.KeyPress).
    Private Const cs_cadenaVacia As String = ""
    Private Const cs_tablaclientes As String = "clientes"
    Private Const cs_tablacomerciales As String = "comerciales"
    ''' <summary>
    ''' Contact persons are read from the same clientes table as customers, with their name taken
    ''' from the apellidos column instead of nombre.
    ''' </summary>
    Private Const cs_tablapersonas_contacto As String = "clientes"
    Private Const cs_fld_cliente_nombre As String = "nombre"
    Private Const cs_fld_persona_contacto_nombre As String = "apellidos"
    Private Const cs_fld_comercial_nombre As String = "Nombre"
    Private Const cs_fld_comercial_informe As String = "Codigo"
    ''' <summary>
    ''' The two parts wrap typed text as a prefix match. For example, "Gar" gives SELECT * FROM
    ''' CLIENTES WHERE nombre LIKE 'Gar%', which matches every name starting with Gar.
    ''' </summary>
    Private Const cs_selectAllClientesNombreLike1 As String = "SELECT * FROM CLIENTES WHERE nombre LIKE '"
    Private Const cs_selectAllClientesNombreLike2 As String = "%'"
    ''' <summary>
    ''' The id is appended with no quotes, so it must be numeric text, for example "... WHERE id =
    ''' 42".
    ''' </summary>
    Private Const cs_selectAllClientesWhere As String = "SELECT * FROM CLIENTES WHERE id = "
    Private Const cs_selectAllComerciales1 As String = "SELECT * FROM COMERCIALES WHERE Nombre LIKE '"
    Private Const cs_selectAllComerciales2 As String = "%'"
    ''' <summary>
    ''' This searches salespeople by the Codigo column, while the pair above searches by Nombre.
    ''' Both are prefix matches closed by "%'".
    ''' </summary>
    Private Const cs_selectAllComercialesInCom1 As String = "SELECT * FROM COMERCIALES WHERE Codigo LIKE '"
    Private Const cs_selectAllComercialesInCom2 As String = "%'"
    Private Const cs_selectAllComercialesWhere As String = "SELECT * FROM COMERCIALES WHERE idComercial = "
    Private Const cs_parametro_2 As String = "cliente"
    Private Const cs_parametro_3 As String = "comercial"
    Private Const cs_parametro_4 As String = "codigo_comercial"
    Private Const cs_no_existe As String = "No asignado"
    Private Const cs_form_aviso As String = "AVISO"
    Private Const cs_pregunta_no_existe As String = "El cliente no existe."
    Private Const cs_pregunta_no_comercial_nombre As String = "El comercial no existe."
    Private Const cs_mensaje As String = "¿Desea darlo de alta?"
    ''' <summary>
    ''' This holds the same text as cs_mensaje, so the customer prompt and the salesperson prompt
    ''' read the same.
    ''' </summary>
    Private Const cs_mensaje_2 As String = "¿Desea darlo de alta?"
    Private Const cs_mensaje_anomalias_en_los_importes As String = "Hay anomalías en los importes del presupuesto."
    Private Const cs_mensaje_anomalias_en_los_importes_2 As String = "Revise los importes de las líneas."
    Private Const cs_preferenciasDecimales As String = "decimales"
    ''' <summary>
    ''' Jet and Access date literals are enclosed in # signs and read month first, so the date text
    ''' placed between the two halves must follow that form, for example #03/25/2024#.
    ''' </summary>
    Private Const cs_updateAccessFechaEntrega As String = "UPDATE PRESUPUESTOS SET fecha_val = #"
    Private Const cs_updateAccessFechaEntrega_2 As String = "# WHERE ID = "
    Private Const cs_updateAccessDías As String = "UPDATE PRESUPUESTOS SET dias_val = "
    Private Const cs_updateAccessDías_2 As String = " WHERE ID = "
    ''' <summary>
    ''' Joined as _1, total, _3, net, _2, gross, _4, id, these four parts form one UPDATE that sets
    ''' three amounts. The numeric suffixes do not follow the order of the clauses.
    ''' </summary>
    Private Const cs_updateIvas_1 As String = "UPDATE PRESUPUESTOS SET importe_total = "
    Private Const cs_updateIvas_3 As String = ", importe_neto = "
    Private Const cs_updateIvas_2 As String = ", importe_bruto = "
    Private Const cs_updateIvas_4 As String = " WHERE ID = "

    ' A new quote (Lannerix.CreateNewBudget).
    Private Const cEstrCliente As String = "@CODIGO"
    ''' <summary>
    ''' The constants in this group are for creating and numbering a quote. Several share a value,
    ''' so PRESUPUESTOS is reachable under three names.
    ''' </summary>
    Private Const cEstrElemento As String = "0"
    Private Const cEstrNoProcesado As String = "0"
    Private Const cEstrProcesado As String = "ID"
    Private Const cEstrPedido As String = "PRESUPUESTOS"
    Private Const cEstrTabla As String = "PRESUPUESTOS"
    Private Const cTablaPresupuestos As String = "PRESUPUESTOS"
    Private Const cMsgPresupuestoNumero As String = "Presupuesto nº "
    Private Const cMsgNuevoPresupuesto As String = "Nuevo presupuesto"
    Private Const cMsgSinPedido As String = "Sin pedido"
    ' crearNuevoPresupuestoBBDD's action: "Modificacion" updates the quote, any other value creates one.
    Private Const cMsgActualizarPresupuesto As String = "Alta"
    Private Const cMsgNumeroDuplicado As String = "Modificacion"
    Private Const cMsgPresupuestoDuplicado As String = "Modificacion"
    Private Const cMsgBorrarPresupuesto As String = "Borrar presupuesto"
    Private Const cMsgDeseaBorrarRegistro As String = "¿Desea borrar el presupuesto?"
    Private Const cSubTituloConfirmacion As String = "Confirmación"
    Private Const cMsgCreacionRegistro As String = "Creación de registro"
    Private Const cMsgImposibleCrearRegistro As String = "No se puede crear el registro."
    Private Const cTituloImposibleCrearRegistro As String = "Crear registro"
    Private Const cMsgEsNecesarioCrearNuevoPresupuesto As String = "Es necesario crear antes un presupuesto."
    ''' <summary>
    ''' Completed with a code prefix and the ORDER BY fragment below, TOP 1 with ID DESC returns the
    ''' CODIGO of the highest-id quote whose code starts with that prefix.
    ''' </summary>
    Private Const cSqlTareasProgramadasNumElementosPorEstadoBloqueo As String = "SELECT TOP 1 CODIGO FROM PRESUPUESTOS WHERE CODIGO LIKE '"
    ''' <summary>
    ''' The fragment ends with a comma, so another sort key must be appended before the statement
    ''' can run.
    ''' </summary>
    Private Const cSqlCriterioObjetosBorrados As String = "%' ORDER BY ID DESC, "
    ''' <summary>
    ''' OleDb binds ? parameters by position, not by name, so they must be added in the order
    ''' CODIGO, BLOQUEADO, ID.
    ''' </summary>
    Private Const cSqlGrabarEstadoPresupuestoDesdeParametros As String = "UPDATE PRESUPUESTOS SET CODIGO = ?, BLOQUEADO = ? WHERE ID = ?"
    Private Const g_m_0_str As String = "0"
    Private Const g_SQL_BD_cero As String = "0"

    ' Quote lines (Lannerix.MoveSelectedDetailRow, .ResizeDetailControls, .DtoItem).
    Private Const NOMBRE_TABLA_LINEAS_DETALLE_PRESUPUESTO As String = "DECLPARTIDAS"
    Private Const NOMBRE_TABLA_LINEAS_DETALLE_GRUPOS As String = "DECLGRUPOS"
    Private Const NOMBRE_TABLA_LINEAS_DETALLE_ELEMENTOS As String = "DECLELEMENTOS"
    Private Const NOMBRE_TABLA_LINEAS_DETALLE_COMPOSICION As String = "DECLCOMPONENTES"
    Private Const COL_TABLA_PRESUPUESTO_LDET_COMUN_ID As String = "DBF"
    Private Const COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ORDEN As String = "ORDEN"
    Private Const COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_LINEA_DESDE As String = "LINEA_DESDE"
    Private Const COL_TABLA_PRESUPUESTO_LDET_PARTIDAS_ELEMENTOS_CANTIDAD As String = "CANTIDAD"
    Private Const COL_TABLA_PRESUPUESTO_LDET_COMUN_LIN_DESDE As String = "LINEA_DESDE"
    Private Const COL_TABLA_PRESUPUESTO_LDET_COMUN_ELE_DESDE As String = "ELEMENTO_DESDE"
    Private Const COL_TABLA_PRESUPUESTO_LINEA_DETALLE_ORDEN As String = "ORDEN"
    ''' <summary>
    ''' Joined as "DBF = " &amp; id &amp; " AND CANTIDAD &gt;= 1", this gives a row filter that
    ''' leaves out lines whose quantity is below one, for example "DBF = 12 AND CANTIDAD &gt;= 1".
    ''' </summary>
    Private Const FILTRO_SELECT_DATA_ROW As String = "DBF = "
    Private Const CONDICION_AND_SELECT_DATA_ROW As String = " AND CANTIDAD >= 1"
    Private Const TERMINACION_FILTRO_SELECT_DATA_ROW As String = ""
    Private Const TablaLineaDetalle As String = "lineas_detalle"
    Private Const ObtenerControles As String = "SELECT * FROM lineas_detalle WHERE id_presupuesto = "
    Private Const NombreControles As String = "controles"
    Private Const NombreTablaControles As String = "controles"
    Private Const CampoCodigoFabricante As String = "codigo_fabricante"
    Private Const CadenaFabricaCatalogo As String = "_"
    Private Const Separador As String = "_"
    Private Const CadenaResize As String = "Resize"
    Private Const CadenaResizeEntrada As String = "ResizeEntrada"
    ''' <summary>
    ''' These are the class names of the line controls that SetColumnVisibility checks with TypeOf.
    ''' Renaming one of those classes means updating the matching text here as well.
    ''' </summary>
    Private Const NombreControlCab As String = "LineaDetalleCabecera"
    Private Const NombreControlGrupo As String = "LineaDetalleGrupos"
    Private Const NombreControlElemento As String = "LineaDetalleElementos"
    Private Const NombreControlCompo As String = "LineaDetalleComposicion"
    Private Const NombreControlCabEnt As String = "LineaCabeceraEntregaCuenta"
    Private Const NombreControlLineaEnt As String = "LineaEntregaCuenta"
    ''' <summary>
    ''' The value 1 matches tipoFila.Grupo and the "tipo = 1" filter in buscarEnGrupos.
    ''' </summary>
    Private Const TipoGrupo As Integer = 1
    Private Const gc_CTL_PANEL_ELEMENTOS As String = "PanelElementos"
    Private Const gc_CTL_PANEL_ELEMENTOSGRUPOS As String = "PanelElementosGrupos"
    Private Const gc_CTL_LINEADETALLEELEMENTOS As String = "LineaDetalleElementos"
    Private Const gc_CTL_LINEADETALLEGRUPOS As String = "LineaDetalleGrupos"
    Private Const gc_CTL_LINEADETALLEELEMENTOSGRUPOS As String = "LineaDetalleElementosGrupos"
    Private Const gc_CTL_TEXTBOX As String = "TextBox"
    ''' <summary>
    ''' These are cell names inside the element lines. Like the column cells, they are found by
    ''' Name, so a designer rename breaks the lookup.
    ''' </summary>
    Private Const gc_LDE_TXTNUMPROVEEDOR As String = "txtNumProveedor"
    Private Const gc_LDE_TXTCODPROVEDOR As String = "txtCodProveedor"
    Private Const gc_LDE_TXTDESCRIPCIONTARIFA As String = "txtDescripcionTarifa"
    ''' <summary>
    ''' This is the same query as ObtenerControles apart from the case of the table name, which Jet
    ''' ignores.
    ''' </summary>
    Private Const g_SelectPresupuesto As String = "SELECT * FROM LINEAS_DETALLE WHERE id_presupuesto = "
    Private Const c_Presupuesto As String = "lineas_detalle"
    Private Const c_precioUnitario As String = "precio"

    ' Payments on account (Lannerix.CargarEntregaCuenta), on the tables of db/quotes.sql.
    Private Const L_ENTREGACUENTA As String = "entregas_cuenta"
    Private Const L_ENTREGACUENTA_SELECTBYIDPRESUPUESTO As String = "SELECT * FROM entregas_cuenta WHERE id_presupuesto = "
    Private Const L_GENERICO_FIELD_ID As String = "id"
    ''' <summary>
    ''' The official number column maps to "id", the same column as L_GENERICO_FIELD_ID, and the
    ''' concept field maps to fecha_entrega, the same as the date field.
    ''' </summary>
    Private Const L_ENTREGACUENTA_FIELD_NUMEROOFICIAL As String = "id"
    Private Const L_ENTREGACUENTA_FIELD_ID_PRESUPUESTO As String = "id_presupuesto"
    Private Const L_ENTREGACUENTA_FIELD_FECHA As String = "fecha_entrega"
    Private Const L_ENTREGACUENTA_FIELD_CANTIDAD As String = "importe"
    Private Const L_ENTREGACUENTA_FIELD_ID_PROMOCION As String = "id_promocion"
    Private Const L_ENTREGACUENTA_FIELD_ID_EC As String = "id_entrega"
    Private Const L_ENTREGACUENTA_FIELD_ID_EC_CB As String = "id_entrega"
    Private Const L_ENTREGACUENTA_FIELD_CONCEPTO As String = "fecha_entrega"
    ''' <summary>
    ''' These two statements read the entrgsacuenta table, which is a different table from
    ''' entregas_cuenta above.
    ''' </summary>
    Private Const L_EC_CB As String = "SELECT id, ECuentas FROM entrgsacuenta"
    Private Const L_FILTRO_CODIGO As String = "SELECT ECuentas FROM entrgsacuenta WHERE id = "
    Private Const L_FACTURA_DATOSFACTURA_SELECTBYIDCLIENTE As String = "SELECT * FROM CLIENTES WHERE id = "
    Private Const L_CLIENTE_FIELD_RAZONSOCIAL As String = "razon_social"
#End Region

#Region "Tablas de nombres"
    Friend Class enumerados
        ''' <summary>
        ''' Nuevo is -1, so it cannot equal any other member, since those run from 0 to 5.
        ''' </summary>
        Friend Enum enumPresupuesto
            Nuevo = -1
            id = 0
            fecha = 1
            descuento = 2
            version = 3
            observaciones = 4
            id_cliente_facturar = 5
        End Enum
        Friend Enum enumDatosIva
            nombre = 0
            iva = 1
        End Enum
        Friend Enum enumTablasBloqueos
            presupuesto = 0
        End Enum
    End Class

    ''' <summary>
    ''' STRING_FALSO, CATEGORIA_ESPECIAL and STRING_P_DOBLE_DOBLE hold the text that
    ''' Boolean.ToString produces, so they match a stored Boolean only when it is compared as a
    ''' string.
    ''' </summary>
    Friend Class Constantes
        Friend Const ELEMENTOS_TIPO_CATALOGO As String = "C"
        Friend Const COLUMNAS_COMPENSACION As String = ""
        Friend Const CHAR_UNDERSCORE As String = "_"
        Friend Const CAT_EXTENSION_EXCEL As String = ".xls"
        Friend Const STRING_MISMO_CATALOGO As String = ""
        ''' <summary>
        ''' Used in pairs around a name, these build a path piece. For example, "Sofa" &amp; " ("
        ''' &amp; "C1" &amp; ") &gt; " gives "Sofa (C1) &gt; ".
        ''' </summary>
        Friend Const STRING_BRACKET_OPEN As String = " ("
        Friend Const STRING_BRACKET_CLOSE_ARROW_RIGHT As String = ") > "
        Friend Const STRING_FALSO As String = "False"
        Friend Const STRING_VACIO As String = ""
        Friend Const STRING_SIN_CATEGORIA As String = ""
        Friend Const STRING_CONJUNCION_PARAMETRICO As String = " "
        ''' <summary>
        ''' This opens a row filter that the closing quote constant ends, for example "compo = '"
        ''' &amp; "A7" &amp; "'" gives compo = 'A7'.
        ''' </summary>
        Friend Const FILTRO_HIJOS_COMPO As String = "compo = '"
        Friend Const STRING_COMILLA_SIMPLE As String = "'"
        Friend Const IMPORTE_NETO As String = "importe_neto"
        Friend Const CATEGORIA_ESPECIAL As String = "True"
        Friend Const CATEGORIA_DTO As String = "DTO"
        Friend Const STRING_P_VACIO As String = ""
        Friend Const STRING_P_DOBLE_DOBLE As String = "True"
        Friend Const STRING_P_DOBLE_PUNTO As String = ":"
        Friend Const FILTRO_HIJOS_GRUPOS_COMPO As String = "compo = '"
        Friend Const FILTRO_HIJOS_GRUPOS_CLOSE As String = "'"
        Friend Const TOTAL_GRUPOS As String = "importe"
    End Class

    Friend Class Cons
        Friend Const tTextBox As String = "TextBox"
        Friend Const tLineaEntregaCuenta As String = "LineaEntregaCuenta"
        ''' <summary>
        ''' This holds the same caption as cs_form_aviso.
        ''' </summary>
        Friend Const tAviso As String = "AVISO"
        Friend Const tTLineasEntregaCuenta As String = "Puntos_Entrega_Cuenta"
        Friend Const ID As String = "id"
        Friend Const idLIN As String = "id_linea"
        Friend Const idPresupuesto As String = "id_presupuesto"
        Friend Const idPuntoEntrega As String = "id_punto_entrega"
        Friend Const idEntregaCuenta As String = "id_entrega"
        Friend Const fechaEntrega As String = "fecha_entrega"
        Friend Const fechaEntregaEC As String = "fecha_entrega"
        Friend Const ImporteEC As String = "importe"
    End Class

    Friend Class LineasDetalle
        Friend Const tabla As String = "LINEAS_DETALLE"
        Friend Const id As String = "id"
        Friend Const id_presupuesto As String = "id_presupuesto"
        Friend Const id_grupo As String = "id_grupo"
        Friend Const id_padre As String = "id_padre"
        Friend Const descripcion As String = "des"
        Friend Const importe As String = "importe"
        Friend Const cantidad As String = "cantidad"
    End Class

    ''' <summary>
    ''' Despite its name, importe_iva maps to the importe_neto column.
    ''' </summary>
    Friend Class Grupos
        Friend Const tabla As String = "Grupos"
        Friend Const id_grupo As String = "id"
        Friend Const id_presupuesto As String = "id_presupuesto"
        Friend Const id_padre As String = "id_padre"
        Friend Const descripcion As String = "des"
        Friend Const cantidad As String = "cantidad"
        Friend Const importe_iva As String = "importe_neto"
        Friend Const tipo As String = "tipo"
        Friend Const decoentity As String = "decoentity"
    End Class

    Friend Class Composicion
        Friend Const id_presupuesto As String = "id_presupuesto"
        Friend Const id_padre As String = "id_padre"
    End Class

    ''' <summary>
    ''' Composition rows and detail lines share the LINEAS_DETALLE table. The elementosComposicion
    ''' filter selects tipo 2, the value that tipoFila gives to Elemento.
    ''' </summary>
    Friend Class Globales
        Friend Const tablaGrupos As String = "Grupos"
        Friend Const tablaElementos As String = "Elementos"
        Friend Const tablaComposicion As String = "LINEAS_DETALLE"
        Friend Const tablaLineasDetalle As String = "LINEAS_DETALLE"
        Friend Const prefijoGrupos As String = ""
        Friend Const gruposGlobales As String = "Globales"
        Friend Const elementosComposicion As String = "tipo = 2"
    End Class

    Friend Class Tablas
        Friend Const lineasDetalle As String = "LINEAS_DETALLE"
    End Class

    Friend Class Sentencias
        Friend Class CadenaSQL
            Friend Class Grupos
                ''' <summary>
                ''' This reads only group rows (tipo = 1) from the shared detail table, for every
                ''' quote at once, since it has no id_presupuesto condition.
                ''' </summary>
                Friend Const buscarEnGrupos As String = "SELECT id, id_presupuesto, id_padre, des, importe, cantidad FROM LINEAS_DETALLE WHERE tipo = 1"
            End Class
            Friend Class Imagenes
                ''' <summary>
                ''' This takes one positional parameter, the line id, whose value OleDb binds to the
                ''' ?.
                ''' </summary>
                Friend Const buscar As String = "SELECT imagen FROM LINEAS_DETALLE WHERE id = ?"
            End Class
            Friend Class Cliente
                ''' <summary>
                ''' Joined with Sentencias.Cliente.cierreComillas, this gives a prefix LIKE search
                ''' on nombre. Inside Sentencias, a bare Cliente resolves to Sentencias.Cliente and
                ''' not to the outer Cliente class.
                ''' </summary>
                Friend Const buscarPorNombre As String = "SELECT * FROM CLIENTES WHERE nombre LIKE '"
            End Class
        End Class
        Friend Class Cliente
            Friend Const cierreComillas As String = "%'"
        End Class
        Friend Class campos_tablas
            Friend Class composicion
                Friend Const tabla As String = "LINEAS_DETALLE"
                ''' <summary>
                ''' id_ficharecurso names the id_grupo column.
                ''' </summary>
                Friend Const id_ficharecurso As String = "id_grupo"
                Friend Const id_presupuesto As String = "id_presupuesto"
                Friend Const id_padre As String = "id_padre"
                Friend Const tipo As String = "tipo"
            End Class
        End Class
    End Class

    ''' <summary>
    ''' Cliente.id_cliente names the "id" column, while Cliente.campos.id_cliente names
    ''' "id_cliente", so the two are not interchangeable.
    ''' </summary>
    Friend Class Cliente
        Friend Const id_cliente As String = "id"
        Friend Const cli_apellidos As String = "apellidos"
        Friend Const cli_direccion1 As String = "dir"
        Friend Class campos
            Friend Const id_cliente As String = "id_cliente"
        End Class
    End Class

    ''' <summary>
    ''' Each value indexes one of the four detail-line table names above, from Partida (0) to
    ''' Composicion (3).
    ''' </summary>
    Friend Enum tipoFila
        Partida = 0
        Grupo = 1
        Elemento = 2
        Composicion = 3
    End Enum

    Friend Class traducidas
        Friend Const Separacion_dos_puntos As String = ": "
        Friend Const Separacion_repetir As String = ""
        Friend Const Campo_vacio As String = ""
    End Class

    Friend Class tipoRegistros
        Friend Const promocionesPanelTotales As String = "promocion_"
    End Class

    ''' <summary>
    ''' These Shared fields hold one copy for the whole process, so a value written through one
    ''' Lannerix window is seen by every other window.
    ''' </summary>
    Friend Class ClUtilidades
        Friend Shared g_n As String = ""
        Friend Shared g_s As String = ""
    End Class
#End Region

    ''' <summary>Numbered look-up of the window's hidden texts: reads its own table, which is empty here.</summary>
    Private Shared ReadOnly _frases As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Returns the text for p_id, or String.Empty when the id has no entry, so the result is never
    ''' Nothing and can be concatenated without a check.
    ''' </summary>
    Private Shared Function leerFrase(ByVal p_id As Integer) As String
        Dim frase As String = Nothing
        ' TryGetValue fills frase through its ByRef argument only when the key is found.
        If _frases.TryGetValue(p_id, frase) Then Return frase
        Return String.Empty
    End Function

    ''' <summary>The catalogue a design (.dbf) belongs to: its CATALOGO field, read through the dBase provider.</summary>
    Private Shared Function catalogoDBF(ByVal p_fichero As String) As String
        ' The dBase provider treats a folder as the database and each .dbf file as a table. For
        ' example, designs\A12.dbf becomes Data Source designs and table [A12]. The Jet 4.0
        ' provider is only available to 32-bit processes.
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.GetDirectoryName(p_fichero) & ";Extended Properties=dBase IV")
            ' Opening inside Using closes the connection at End Using, including after the Return
            ' below or after an exception.
            cn.Open()
            ' The square brackets let a file name with spaces or hyphens be used as a table name.
            Dim cmd As New OleDbCommand("SELECT CATALOGO FROM [" & IO.Path.GetFileNameWithoutExtension(p_fichero) & "]", cn)
            ' ExecuteScalar gives the first row's CATALOGO. With no rows it returns Nothing and
            ' CStr gives Nothing, while a null field arrives as DBNull, which CStr rejects with
            ' InvalidCastException.
            Return CStr(cmd.ExecuteScalar())
        End Using
    End Function

    ''' <summary>After a global discount is applied: the lines' discount column shows only while one is in force.</summary>
    Private Sub AjustarColumnas(ByVal p_dto As Double)
        ' Nothing happens while no header line is set. The comparison is exact, so 0 hides the
        ' label while 5, -5 or 0.0001 show it.
        If gg_ldCabecera IsNot Nothing Then gg_ldCabecera.GetDiscountLabel.Visible = (p_dto <> 0)
    End Sub

    ''' <summary>Moves the marked row one place up: the row above it moves down.</summary>
    Private Sub MoveMarkedRowUp()
        ' The index drops before MoveSelectedDetailRow runs, so that call receives the target
        ' position. From 0 the index becomes -1, and no bounds check is made in this method.
        g_indice_fila_marcada -= 1
        MoveSelectedDetailRow()
    End Sub

End Class
End Namespace
