Namespace nspaceLannerix.nspaceGestionCatalogos
' The controls frmGestionCatalogos.designer.vb creates, the accessors and constants its code uses
' and no file declares.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmGestionCatalogos
    ''' <summary>
    ''' Holds the form's components container. Unlike the controls below it is Private and not
    ''' WithEvents, so no Handles clause can attach to its events.
    ''' </summary>
    Private _components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because the controls are declared WithEvents, Handles clauses bind to the control the field
    ''' holds at the time. Assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblUsuarioBloqueo As System.Windows.Forms.Label
    ''' <summary>
    ''' ToggleExtendedColumns casts Controls(0) of this panel to panelTarifasFabricantes and
    ''' Controls(1) to panelTarifasCatalogos. The current-cell handlers cast Controls(2) to
    ''' panelTarifasEntidades, so the child order here is a contract for all of them.
    ''' </summary>
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Only ToggleExtendedColumns changes this panel's visibility, and it only hides it, when the
    ''' extended columns are switched on.
    ''' </summary>
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents btnCerrarPanel As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' ToggleExtendedColumns shows this button while the extended columns are off and hides it
    ''' while they are on.
    ''' </summary>
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    ''' <summary>
    ''' ToggleExtendedColumns handles this button's Click through a Handles clause, which depends on
    ''' the field being WithEvents.
    ''' </summary>
    Friend WithEvents btnMostrarColumnas As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' ToggleExtendedColumns keeps this tooltip's text on btnMostrarColumnas matched to the current
    ''' mode, replacing the old text on each click.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Returns whatever control the field holds when called, not a copy taken earlier. The casts on
    ''' its Controls(0), Controls(1) and Controls(2) in the grid code rely on it.
    ''' </summary>
    Friend Function GetTableLayoutPanel1() As TableLayoutPanel
        Return TableLayoutPanel1
    End Function
    ''' <summary>
    ''' ToggleExtendedColumns reads this to hide the info panel when switching the extended columns
    ''' on.
    ''' </summary>
    Friend Function GetPanelInfo() As Panel
        Return PanelInfo
    End Function
    ''' <summary>
    ''' Used to swap the tooltip text of btnMostrarColumnas on each toggle.
    ''' </summary>
    Friend Function GetToolTip1() As ToolTip
        Return ToolTip1
    End Function
    ''' <summary>
    ''' The target of the tooltip that ToggleExtendedColumns rewrites.
    ''' </summary>
    Friend Function GetBtnMostrarColumnas() As Button
        Return btnMostrarColumnas
    End Function
    ''' <summary>
    ''' ToggleExtendedColumns flips this button's Visible flag opposite to the extended-columns
    ''' mode.
    ''' </summary>
    Friend Function GetBtnInfo() As Button
        Return btnInfo
    End Function

    ' A name that two parts of the form share (a lock, a preference key, a checkbox, a DataSet table) holds
    ' one value under each of its names; a type, separator or SQL keyword holds what its name says; the
    ' rest are texts, columns and SQL of a module the tree does not hold (ClsLannerixDB.estructurasDB) and
    ' stay empty.
    Private Const cteTR = "GESTION_CATALOGOS", cteGG_tarifa = "iTarifaFab", ArchivoExcelBuscar = "*.xls"
    ''' <summary>
    ''' All three names equal the literal "APFPrecio1", the same text as constantes.Tarifa1.
    ''' Changing this literal changes the three names but not constantes.Tarifa1, which repeats the
    ''' text on its own.
    ''' </summary>
    Private Const cbGF_Mostrar = "APFPrecio1", sqlTF_actualizacion = cbGF_Mostrar, sqlTF_sMox = cbGF_Mostrar
    ''' <summary>
    ''' These mirror constantes.Tarifa2 and constantes.Tarifa3 in the same way, each literal written
    ''' twice.
    ''' </summary>
    Private Const cbRR_Mostrar = "APFPrecio2", sqlTF_preciosAlta = cbRR_Mostrar, cbTF_Mostrar = "APFPrecio3", sqlTF_ultimosPrecios = cbTF_Mostrar
    ''' <summary>
    ''' Three names share one table name, so an edit here moves all three together.
    ''' </summary>
    Private Const tblFabricantes = "APFPVPP", tblFabricantesTarifas = tblFabricantes, tablaDBfabricantes = tblFabricantes
    ''' <summary>
    ''' A Const may be built from another Const, even one in a Private nested class, because the
    ''' value is fixed at compile time. gc_tFab_Cat_Ent is therefore "TarifasCatalogo", the table
    ''' the catalogue ConfigureGrid binds from CatalogDataSet.
    ''' </summary>
    Private Const tblCatalogosTarifas = constantes.TablaTarifasCatalogo, gc_tFab_Cat_Ent = tblCatalogosTarifas, tablaDBCatalogos = tblCatalogosTarifas
    ''' <summary>
    ''' The entity ConfigureGrid writes "tbl_Catalogos_Entidades" as a literal instead of using
    ''' these names. Renaming the table means editing both places.
    ''' </summary>
    Private Const tblEntidadesTarifas = "tbl_Catalogos_Entidades", gTAB_CATAE = tblEntidadesTarifas, tablaDBentidades = tblEntidadesTarifas
    Private Const catFabricante = "Fabricante", fabFabricante = catFabricante, fabCodigo = "Codigo", tablaDBFabricante_has_Catalogo = ""
    ''' <summary>
    ''' These strings match what Type.FullName returns for String and Integer.
    ''' </summary>
    Private Const gTyp_NomCol_Tipo_STRING = "System.String", gTyp_NomExcel_Tipo_STRING = "System.String", gTyp_CanEnt_Tipo_INTE = "System.Int32"
    ''' <summary>
    ''' These strings match what Type.FullName returns for Double and Decimal.
    ''' </summary>
    Private Const gTyp_NumExcel_Tipo_DOUBLE = "System.Double", gTyp_NomPCo_Tipo_DOUBLE = "System.Double", gTyp_CanEnt_Tipo_DECI = "System.Decimal"
    ''' <summary>
    ''' sqlAND and sqlWHERE carry a space on each side, so fragments join without extra spacing. For
    ''' example, "a=1" &amp; sqlAND &amp; "b=2" gives "a=1 AND b=2".
    ''' </summary>
    Private Const sqlAND = " AND ", sqlWHERE = " WHERE ", gMARC_ComillaSimple = "'", cte_sql_fin_comillas = "'", cte_ComentariosSQL = "--"
    ''' <summary>
    ''' Both "." names and the "," name give the point and the comma as separate constants, so code
    ''' can swap one decimal separator for the other.
    ''' </summary>
    Private Const cte_SinValor = "", cte_TextoVacio = "", cte_SeparadorDecimal = ".", cte_point_value = ".", cte_coma_value = ",", cte_ceroValor = "0"
    ''' <summary>
    ''' Holds the ten digits and both separators. A per-character check of "12,50" against it finds
    ''' every character, while "1e5" fails at "e".
    ''' </summary>
    Private Const cte_caracteres_decimales = "0123456789.,"
    Private Const catCatalogo = "", catCodigo = "", catNumeroCatalogos = "", catOrden = "", cbEO_Entidad = "", entCodigo = "", fabFabricanteGestionCat = ""
    Private Const ColumnaIva = "", ColumnaTarifa = "", TABLA_PRECALCULOS = "", cteAdvertenciaTitulo = "", gTAB_CATAE_Fich = "", gTAB_Hoj_XLS = ""
    Private Const cte_CatalogoPorDefecto = "", cte_ColumnaCatalogoId = "", cte_ColumnaDescuento = "", cte_ColumnaEntidad = "", cte_ColumnaEntidadId = ""
    Private Const cte_ColumnaFabricanteId = "", cte_ColumnaFechaInsercion = "", cte_ColumnaId = "", cte_ColumnaNombre = "", cte_ColumnaOrden = ""
    Private Const cte_characteresTarifa = "", cte_concatenador = "", cte_criterioImporte = "", cte_criterioImporteMenor = "", cte_criterioInferior = ""
    Private Const cte_criterioInferiorInicio = "", cte_criterioLinea = "", cte_criterioLineaInicio = "", cte_email = "", cte_email_historico = ""
    Private Const cte_fabricante_email = "", cte_importe = "", cte_importe_formateado = "", cte_prefijo_fabricante = "", cte_prefijo_pvp = ""
    Private Const cte_prefijo_texto = "", cte_primaryKey = "", cte_punto_and_one = "", cte_punto_and_zero = "", cte_sufijo_fabricante = ""
    Private Const cte_sufijo_formateado = "", cte_sqlupdate_raiz = "", cte_sqlwhereHistoricofabricante = ""
    Private Const cte_sqlFinHistorico = "", cte_sqlFinHistoricoEntidades = "", cte_sqlFinHistoricoTexto = "", cte_sqlFinIvaCatalogo = ""
    Private Const cte_sqlFinIvaEntidad = "", cte_sqlFinIvaFabricante = "", cte_sqlFinPvp = "", cte_sqlHistoricoNombre = "", cte_sqlHistoricoTexto = ""
    Private Const cte_sqlSetPvp = "", cte_sqlSetRaiz = "", cte_sqlSetTexto = "", cte_sqlSetValor = "", cte_sqlSetValorFabricante = ""
    Private Const cte_sqlUpdateCatalogos = "", cte_sqlUpdateFabricantes = "", cte_sqlUpdateHistoricoCatalogos = "", cte_sqlUpdateHistoricoEntidades = ""
    Private Const cte_sqlUpdateHistoricoFabricantes = "", cte_sql_update_catalogos = "", cte_sql_update_catalogos_historico = ""
    Private Const cte_sql_update_coma_end = "", cte_sql_update_esc_comillas = "", cte_sql_update_fabricantes = ""
    Private Const sqlSELECTtar_nombre = "", sqlSELECTtar_nombre_catalogos = "", sqlSELECTtar_nombre_entidades = "", sqlT_Fabricantes = ""
    Private Const sqlUPDATEiva_catalogo = "", sqlUPDATEiva_entidad = "", sqlUPDATEiva_fabricante = "", gSELE_Era_Tabla_Catalogos = "", gSELE_Regl_Ordenacion = ""
    Private Const gCOL_CV_Ord_Linea = "", gCOL_CV_Pre_Vent = "", gCOL_GRI_NombEntidad = "", gCOL_GRI_NumOpcion = "", gCOL_GRI_OJN = "", gCOL_GRI_PreVent = ""
    Private Const gCOL_GRI_ll_CanUni = "", gCOL_GRI_ll_CosUni = "", gCOL_GRI_ll_DtoUni = "", gCOL_GRI_ll_PrecVenta = "", gCOL_Nom_Ll_OJN1 = "", gCOL_Num_OJN1 = ""
    Private Const gCOL_Num_Opcion = "", gCOL_Prec_Vent = "", gCOL_RPl_Hoj_Linea = "", gCOL_Ref_Pro = "", gCOL_Tip_Ll_OJN1 = "", gCOL_ll_CanUni = ""
    Private Const gCOL_ll_CosUni = "", gCriteria_Ref_Pro = "", gFunc_psValid_DataSet = "", gFunc_sfGrid_Cat_Ent = "", gTXT_ERR_Title = ""
    Private Const gc_cColCategoria = "", gc_cColCodigo = "", gc_cColCodigoEntidad = "", gc_cColCodigoFabricante = "", gc_cColCodigoIC = "", gc_cColCosteSinIva = ""
    Private Const gc_cEcoCrossColCategoria = "", gc_cEcoCrossColTipoVNVO = "", gc_fColActivo = "", gc_fColAplicacionRapel = "", gc_fColCategoria = ""
    Private Const gc_fColCodActualizacion = "", gc_fColCodigo = "", gc_fColCodigoAlbaran = "", gc_fColCodigoEntidad = "", gc_fColCodigoFabricante = ""
    Private Const gc_fColCodigoLiquidacion = "", gc_fColCodigoTarifa = "", gc_fColDescripcionMostrar = "", gc_fColDescuento = "", gc_fColFechaBonificado = ""
    Private Const gc_fColFechaCambio = "", gc_fColImportado = "", gc_fColParent = "", gc_fColUltimoPrecio = ""
    Private Const gc_codComercial = "", gc_sActivo = "", gc_sBonificacionB = "", gc_sBonificadoB = "", gc_sCNcab4 = "", gc_sCategoria = "", gc_sCategoriaB = ""
    Private Const gc_sCategoriasCNB = "", gc_sCodigoBreve = "", gc_sCodigoBreveB = "", gc_sCodigoCodigoIC = "", gc_sCodigoCodigoICB = "", gc_sCodigoFabricanteB = ""
    Private Const gc_sCosteSinIva = "", gc_sDescripcionMostrar = "", gc_sDescuentoBreveB = "", gc_sDescuentoLiquidacionTooltip = "", gc_sECO = "", gc_sEntidad = ""
    Private Const gc_sEntidadB = "", gc_sEstadoProducto = "", gc_sImporte = "", gc_sImporte_Ent_ayuda = "", gc_sImporte_Ent_ayuda2 = "", gc_sImporte_Ent_ayuda3 = ""
    Private Const gc_sNOCNSino = "", gc_sPVL = "", gc_sPVP = "", gc_sRapel = "", gc_sTarifa = "", gc_sTarifaImporte = "", gc_sTipoPrecio = "", gc_sUltimoPrecio = ""
    Private Const gc_sVNVO = "", gc_sVNVOB = "", gc_sVNVOCabecera = "", gc_sVNVODS = "", g_sAct = "", g_sCatEco = "", g_sCatEstr = "", g_sCatVNVO = ""
    Private Const g_sDesact = "", g_sNoCN = "", g_sPdtmig = "", msgErrorFuncion1 = "", msgErrorFuncion2 = "", msgGestionClientes5 = ""
    Private Const tituloRetroalimentacionConfiguracion = ""
    Private Const cte_ColumnaTarifa1 = "", cte_ColumnaTarifa2 = "", cte_ColumnaTarifa3 = "", cte_ColumnaIvaIncluido = "", cte_ColumnaImporte1 = ""
    Private Const cte_ColumnaImporte2 = "", cte_ColumnaImporte3 = "", cte_ColumnaImporteIva = "", cte_ColumnaFormateado1 = "", cte_ColumnaFormateado2 = ""
    Private Const cte_ColumnaFormateado3 = "", cte_textoSinIva = "", cte_textoIvaIncluido = "", cte_textoSinIvaCatalogo = "", cte_textoIvaIncluidoFabricante = ""

    ''' <summary>
    ''' Because the class is Private and nested, its Public constants are reachable only from code
    ''' inside frmGestionCatalogos.
    ''' </summary>
    Private Class constantes
        ''' <summary>
        ''' PREFERENCIAS repeats the literal of cteGG_tarifa, and Tarifa1 to Tarifa3 repeat the
        ''' literals of the "APFPrecio" names above. The two sets do not reference each other.
        ''' </summary>
        Public Const Tarifa1 = "APFPrecio1", Tarifa2 = "APFPrecio2", Tarifa3 = "APFPrecio3", PREFERENCIAS = "iTarifaFab"
        ''' <summary>
        ''' These are strings, not numbers. With Option Strict they compare directly only with a
        ''' String value, for example a preference read as text.
        ''' </summary>
        Public Const PREFERENCIAS_TARIFA1 = "1", PREFERENCIAS_TARIFA2 = "2", PREFERENCIAS_TARIFA3 = "3"
        ''' <summary>
        ''' All three names equal "TarifasCatalogo", which also feeds tblCatalogosTarifas in the
        ''' outer class.
        ''' </summary>
        Public Const TablaTarifasCatalogo = "TarifasCatalogo", TablaTarifasCatalogoFiltrada = TablaTarifasCatalogo, A_TABLA = TablaTarifasCatalogo
        ''' <summary>
        ''' Like the outer type-name constants, these match Type.FullName, here with DateTime added.
        ''' </summary>
        Public Const SystemInt32 = "System.Int32", SystemString = "System.String", SystemDateTime = "System.DateTime", SystemDouble = "System.Double"
        ''' <summary>
        ''' SELECCIONAR_TODO_DE ends in a space, so SELECCIONAR_TODO_DE &amp; TablaTarifasCatalogo
        ''' gives "SELECT * FROM TarifasCatalogo". FILE_XLS_EXT is a bare extension, whereas
        ''' ArchivoExcelBuscar above is a "*.xls" search pattern.
        ''' </summary>
        Public Const SELECCIONAR_TODO_DE = "SELECT * FROM ", FILE_XLS_EXT = ".xls", CARACTER_RAYA_BAJO = "_", ERROR_SEPARADOR_DOS_PUNTOS = ": "
        Public Const ACATALOGO = "", ARTICULOS = "", ARTICULOS_PRECIOS = "", A_FABRICANTE = "", A_PRECIO = "", A_REFERENCIA = "", DEVOLVERAPRECIO = ""
        ''' <summary>
        ''' ERROR sits in brackets because Error is a Visual Basic keyword. Code elsewhere still
        ''' refers to it as constantes.ERROR.
        ''' </summary>
        Public Const [ERROR] = "", FABRICANTE = "", FILTRO_REF = "", FU = "", FU_REALREF = "", ID = "", ID_TIPO_TARIFA = "", NOMBRESUBRUTINA = "", REF = ""
        Public Const TARIFA = "", TIPO_TARIFA = "", T_FABRICANTE = "", T_REF = "", T_REFERENCIA = ""
    End Class
End Class

' The "text".traducir form that frmGestionCatalogos.GridFabricantes.Designer.vb uses: DL_General.traducir on a String. A module
' here hides DL_General's traducir from this namespace, so the form's traducir(Me) is handed on as well.
Friend Module TraducirExtension
    ''' <summary>
    ''' The Extension attribute only works on a method in a Module, and this one has it. It makes a
    ''' String's first argument callable as "text".traducir(), and the function returns
    ''' DL_General.traducir's result unchanged.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Friend Function traducir(ByVal texto As String) As String
        Return Global.DataLayer.DL_General.traducir(texto)
    End Function
    ''' <summary>
    ''' This overload has no Extension attribute, so it is called as traducir(control), never as
    ''' control.traducir(). A String argument selects the function above and a Control argument
    ''' selects this Sub.
    ''' </summary>
    Friend Sub traducir(ByVal control As Control)
        Global.DataLayer.DL_General.traducir(control)
    End Sub
End Module
End Namespace
