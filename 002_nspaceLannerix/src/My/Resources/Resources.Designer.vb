Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("nspaceLannerix.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _1327164567_check_1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1327164567_check_1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_2", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _25_frame__Pause_() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_25_frame__Pause_", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _28() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_28", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3dx3d() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_3dx3d", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _49() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_49", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _EVRAVAN_LOGO() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_EVRAVAN_LOGO", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_alterTable() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_alterTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_consultaId() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_consultaId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_drop() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_drop", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_error() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_inicio() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_inicio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_insert() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_insert", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_otroUpdate() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_otroUpdate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_tabla() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_tabla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_ultimoId() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_ultimoId", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_a_valores() As String
            Get
                Return ResourceManager.GetString("act_BBDD_a_valores", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_campo_descripcion() As String
            Get
                Return ResourceManager.GetString("act_BBDD_campo_descripcion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_f_camposTabla() As String
            Get
                Return ResourceManager.GetString("act_BBDD_f_camposTabla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_f_error() As String
            Get
                Return ResourceManager.GetString("act_BBDD_f_error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_f_tabla() As String
            Get
                Return ResourceManager.GetString("act_BBDD_f_tabla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_s_camposFormaPago() As String
            Get
                Return ResourceManager.GetString("act_BBDD_s_camposFormaPago", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_s_crearFormaPago() As String
            Get
                Return ResourceManager.GetString("act_BBDD_s_crearFormaPago", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_s_error() As String
            Get
                Return ResourceManager.GetString("act_BBDD_s_error", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_s_tabla() As String
            Get
                Return ResourceManager.GetString("act_BBDD_s_tabla", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property act_BBDD_s_updateTable() As String
            Get
                Return ResourceManager.GetString("act_BBDD_s_updateTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property actualizar_16x16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("actualizar_16x16", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Add() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add20Icon() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add20Icon", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_16", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_gold() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_gold", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Alt_Hand() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Alt_Hand", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property AnadirPresupuesto() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AnadirPresupuesto", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apply() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("apply", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property arrowleft() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("arrowleft", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Back_24x24() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Back_24x24", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ballpoint_pen_black_32() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ballpoint_pen_black_32", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property banner_lorrevex() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("banner_lorrevex", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property borrar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("borrar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Boton_Aceptar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Boton_Aceptar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Bottom() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bottom", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Browse() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Browse", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btn_anadir() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btn_anadir", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnCerrar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btnCerrar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnInfoGestEmail() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btnInfoGestEmail", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btnSalir() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("btnSalir", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bullet_go() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bullet_go", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Busca_20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Busca_20", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ButtonImage() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonImage", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ButtonX_tool_30() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ButtonX_tool_30", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property buyer() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buyer", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cabecera_LanneRix() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cabecera_LanneRix", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cambiarclave() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cambiarclave", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cancel() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cancel", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property carpeta_Articulo() As String
            Get
                Return ResourceManager.GetString("carpeta_Articulo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property carpeta_Categoria() As String
            Get
                Return ResourceManager.GetString("carpeta_Categoria", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property carpeta_id() As String
            Get
                Return ResourceManager.GetString("carpeta_id", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Carpeta_lbamodificadores() As String
            Get
                Return ResourceManager.GetString("Carpeta_lbamodificadores", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property carpeta_Padre() As String
            Get
                Return ResourceManager.GetString("carpeta_Padre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property carpeta_vSubTitulo() As String
            Get
                Return ResourceManager.GetString("carpeta_vSubTitulo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property cartera() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cartera", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cero() As String
            Get
                Return ResourceManager.GetString("cero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Cerrar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cerrar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cerrar_vent_prov() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cerrar_vent_prov", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CerrarX() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CerrarX", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CEXPAND() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CEXPAND", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Close() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Close", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CloseIcon() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CloseIcon", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property coma() As String
            Get
                Return ResourceManager.GetString("coma", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property comillaRParentesis() As String
            Get
                Return ResourceManager.GetString("comillaRParentesis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const__() As String
            Get
                Return ResourceManager.GetString("const__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Ano__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Ano__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Id_Pedido__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblCabecera_Pedidos_WHERE_Id_Pedido__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Ano__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Ano__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Id_Grupo_Pedido__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblGrupos_Pedidos_WHERE_Id_Grupo_Pedido__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Ano__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Ano__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Id_Grupo_Pedido__() As String
            Get
                Return ResourceManager.GetString("const_DELETE_FROM_tblGruposElementos_Pedidos_WHERE_Id_Grupo_Pedido__", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_El_() As String
            Get
                Return ResourceManager.GetString("const_El_", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_LineaDetalleComposicionPedidos() As String
            Get
                Return ResourceManager.GetString("const_LineaDetalleComposicionPedidos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property const_tiene_pedidos() As String
            Get
                Return ResourceManager.GetString("const_tiene_pedidos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constCONFIRMAR_BORRAR() As String
            Get
                Return ResourceManager.GetString("constCONFIRMAR_BORRAR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constConfirmarBorrarAno() As String
            Get
                Return ResourceManager.GetString("constConfirmarBorrarAno", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constConfirmarBorrarPedido() As String
            Get
                Return ResourceManager.GetString("constConfirmarBorrarPedido", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constLinea() As String
            Get
                Return ResourceManager.GetString("constLinea", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constLineaDetalleCabeceraPedidos() As String
            Get
                Return ResourceManager.GetString("constLineaDetalleCabeceraPedidos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constLineaDetalleElementosPedidos() As String
            Get
                Return ResourceManager.GetString("constLineaDetalleElementosPedidos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constLineaDetalleGruposPedidos() As String
            Get
                Return ResourceManager.GetString("constLineaDetalleGruposPedidos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constNombreClase() As String
            Get
                Return ResourceManager.GetString("constNombreClase", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constOPERACION_INVALIDA() As String
            Get
                Return ResourceManager.GetString("constOPERACION_INVALIDA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constQuery() As String
            Get
                Return ResourceManager.GetString("constQuery", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constTipo() As String
            Get
                Return ResourceManager.GetString("constTipo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property constTratandoExcepcionControlada() As String
            Get
                Return ResourceManager.GetString("constTratandoExcepcionControlada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property consultas_carta() As String
            Get
                Return ResourceManager.GetString("consultas_carta", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ContraerGrupoProrro() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ContraerGrupoProrro", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Control_txtPrecio() As String
            Get
                Return ResourceManager.GetString("Control_txtPrecio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property correo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("correo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property correo2() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("correo2", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DecoLogoBuscar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DecoLogoBuscar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property descarga() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("descarga", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property disk_32() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("disk_32", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property diskette() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("diskette", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property document_new() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("document_new", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property dolar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dolar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property down() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("down", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property download1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("download1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Edit() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Edit", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property elemento() As String
            Get
                Return ResourceManager.GetString("elemento", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EliminarSolicitudToolStripMenuItem() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EliminarSolicitudToolStripMenuItem", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property email_normal1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("email_normal1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("excel", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("excel1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property funcion() As String
            Get
                Return ResourceManager.GetString("funcion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property function_email() As String
            Get
                Return ResourceManager.GetString("function_email", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property function_load_ec() As String
            Get
                Return ResourceManager.GetString("function_load_ec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property function_tb() As String
            Get
                Return ResourceManager.GetString("function_tb", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property globe() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("globe", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property gs_VERSION() As String
            Get
                Return ResourceManager.GetString("gs_VERSION", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GuardaryCompartir() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GuardaryCompartir", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property hoja_cerrar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hoja_cerrar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_eliminar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_eliminar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ico_Especial_Verde() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ico_Especial_Verde", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iconCerrar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("iconCerrar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IconNoUpdate() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconNoUpdate", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Icono_No_Actua_neg() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icono_No_Actua_neg", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IconoNoActualizar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconoNoActualizar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IconUpdate() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IconUpdate", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ihojo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ihojo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImageDelete() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageDelete", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ImageEmpresa() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ImageEmpresa", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgSinImagen() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("imgSinImagen", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property info() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IR() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IR", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lannerix() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lannerix", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lannerix2_logo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lannerix2_logo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lannerix_web_logo_peque() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Lannerix_web_logo_peque", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LannerixLogo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LannerixLogo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lannerixpequeno30() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lannerixpequeno30", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LgControl() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LgControl", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property libreria() As String
            Get
                Return ResourceManager.GetString("libreria", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property limpiar() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("limpiar", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lnTanah() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lnTanah", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Loading() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Loading", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Log_DeVelraFen4() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Log_DeVelraFen4", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property log_frmOpcionesImpresion() As String
            Get
                Return ResourceManager.GetString("log_frmOpcionesImpresion", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Logo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_cabecera() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_cabecera", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_lannerix_pack() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_lannerix_pack", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logo_Lannerix_Pequeño() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Lannerix_Pequeño", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo_pq() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_pq", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LogoImage() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoImage", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LOGOPRIREREX_1_1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOGOPRIREREX_1_1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logoRGB() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logoRGB", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logorhsc() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logorhsc", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Logotipo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logotipo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property lupa() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("lupa", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mail", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Manufacturer() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Manufacturer", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Mensaje_Usuario() As String
            Get
                Return ResourceManager.GetString("Mensaje_Usuario", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MENU_1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MENU_1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property msg_error_checkFactura() As String
            Get
                Return ResourceManager.GetString("msg_error_checkFactura", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_error_replace() As String
            Get
                Return ResourceManager.GetString("msg_error_replace", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_factura_no_valido() As String
            Get
                Return ResourceManager.GetString("msg_factura_no_valido", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_IR() As String
            Get
                Return ResourceManager.GetString("msg_IR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_NoHayDatos() As String
            Get
                Return ResourceManager.GetString("msg_NoHayDatos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_NoHayListados() As String
            Get
                Return ResourceManager.GetString("msg_NoHayListados", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msg_Punto2Enters() As String
            Get
                Return ResourceManager.GetString("msg_Punto2Enters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgFamiliaCreada() As String
            Get
                Return ResourceManager.GetString("msgFamiliaCreada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgLibreriaCreada() As String
            Get
                Return ResourceManager.GetString("msgLibreriaCreada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgNoInsertar() As String
            Get
                Return ResourceManager.GetString("msgNoInsertar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgTituloFamiliaCreada() As String
            Get
                Return ResourceManager.GetString("msgTituloFamiliaCreada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgTituloLibreriaCreada() As String
            Get
                Return ResourceManager.GetString("msgTituloLibreriaCreada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property msgTituloNoInsertar() As String
            Get
                Return ResourceManager.GetString("msgTituloNoInsertar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property mtto_predeterminado() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("mtto_predeterminado", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property [next]() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("next", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property no() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("no", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NoneB() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoneB", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nuevopedido() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nuevopedido", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ok() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ok", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property padlock18() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("padlock18", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property panah_atas() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("panah_atas", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Panah_kanan_lagi() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Panah_kanan_lagi", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property parentesis() As String
            Get
                Return ResourceManager.GetString("parentesis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PDF() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PDF", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property playback_play2() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("playback_play2", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property playback_play3() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("playback_play3", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PreviewImage() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PreviewImage", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Primary() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Primary", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Printer() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Printer", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Progress() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Progress", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Provincia() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Provincia", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property px_mas() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("px_mas", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property quitar_imagen() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("quitar_imagen", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RecyclingIcon() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RecyclingIcon", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Refresh() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Refresh", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rewind1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rewind1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property rewind2() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rewind2", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Salir() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Salir", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Search() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Search", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sepDlg() As String
            Get
                Return ResourceManager.GetString("sepDlg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property skrin_ats() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("skrin_ats", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property skrin_bawah() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("skrin_bawah", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sp_COMPROBAR_TABLA() As String
            Get
                Return ResourceManager.GetString("sp_COMPROBAR_TABLA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_existeRegistroOrdenPago() As String
            Get
                Return ResourceManager.GetString("sp_existeRegistroOrdenPago", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_GROUP_BY() As String
            Get
                Return ResourceManager.GetString("sp_GROUP_BY", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_SELECT() As String
            Get
                Return ResourceManager.GetString("sp_SELECT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_ArticulosModificadosPosicionar() As String
            Get
                Return ResourceManager.GetString("sql_ArticulosModificadosPosicionar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_categorias_select_resumido_primera() As String
            Get
                Return ResourceManager.GetString("sql_categorias_select_resumido_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_config_select() As String
            Get
                Return ResourceManager.GetString("sql_config_select", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_config_where_Visible() As String
            Get
                Return ResourceManager.GetString("sql_config_where_Visible", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_datos() As String
            Get
                Return ResourceManager.GetString("sql_datos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_datosEmpresa_primera() As String
            Get
                Return ResourceManager.GetString("sql_datosEmpresa_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_DatosListado_selectDistinct() As String
            Get
                Return ResourceManager.GetString("sql_DatosListado_selectDistinct", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_esaddicional_where_In() As String
            Get
                Return ResourceManager.GetString("sql_esaddicional_where_In", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_esaddicional_where_NoIn() As String
            Get
                Return ResourceManager.GetString("sql_esaddicional_where_NoIn", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_langtnombre() As String
            Get
                Return ResourceManager.GetString("sql_langtnombre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_langttext() As String
            Get
                Return ResourceManager.GetString("sql_langttext", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasCambio_primera() As String
            Get
                Return ResourceManager.GetString("sql_LineasCambio_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasEntrega() As String
            Get
                Return ResourceManager.GetString("sql_LineasEntrega", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasEntregaCuentasCadaMenus_primera() As String
            Get
                Return ResourceManager.GetString("sql_LineasEntregaCuentasCadaMenus_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasEntregaCuentasCadaPlatos_primera() As String
            Get
                Return ResourceManager.GetString("sql_LineasEntregaCuentasCadaPlatos_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasEntregaCuentasCadaPromociones_primera() As String
            Get
                Return ResourceManager.GetString("sql_LineasEntregaCuentasCadaPromociones_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_LineasEntregaCuentasTodos_primera() As String
            Get
                Return ResourceManager.GetString("sql_LineasEntregaCuentasTodos_primera", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_lldentrada() As String
            Get
                Return ResourceManager.GetString("sql_lldentrada", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_Postre() As String
            Get
                Return ResourceManager.GetString("sql_Postre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_Promociones() As String
            Get
                Return ResourceManager.GetString("sql_Promociones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_PuntoComa() As String
            Get
                Return ResourceManager.GetString("sql_PuntoComa", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_Select() As String
            Get
                Return ResourceManager.GetString("sql_Select", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_TodosMenuPromociones() As String
            Get
                Return ResourceManager.GetString("sql_TodosMenuPromociones", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_where_Articulo_In() As String
            Get
                Return ResourceManager.GetString("sql_where_Articulo_In", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_where_categorias() As String
            Get
                Return ResourceManager.GetString("sql_where_categorias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_where_Comida_In() As String
            Get
                Return ResourceManager.GetString("sql_where_Comida_In", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_where_Precio() As String
            Get
                Return ResourceManager.GetString("sql_where_Precio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sql_Where_Todos() As String
            Get
                Return ResourceManager.GetString("sql_Where_Todos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_00000() As String
            Get
                Return ResourceManager.GetString("str_00000", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_btFormaEnvioAgre_ClickError() As String
            Get
                Return ResourceManager.GetString("str_btFormaEnvioAgre_ClickError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_btLocaliAgreError() As String
            Get
                Return ResourceManager.GetString("str_btLocaliAgreError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_btProviCifAgre() As String
            Get
                Return ResourceManager.GetString("str_btProviCifAgre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_btProviFiscAgre() As String
            Get
                Return ResourceManager.GetString("str_btProviFiscAgre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_btProviReeAgregarError() As String
            Get
                Return ResourceManager.GetString("str_btProviReeAgregarError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_cadenaDni() As String
            Get
                Return ResourceManager.GetString("str_cadenaDni", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_cadenaVacia() As String
            Get
                Return ResourceManager.GetString("str_cadenaVacia", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_cero() As String
            Get
                Return ResourceManager.GetString("str_cero", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_codPostIncorrec() As String
            Get
                Return ResourceManager.GetString("str_codPostIncorrec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_coge_ID_MaxError() As String
            Get
                Return ResourceManager.GetString("str_coge_ID_MaxError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_coma() As String
            Get
                Return ResourceManager.GetString("str_coma", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_espacioDosPuntos() As String
            Get
                Return ResourceManager.GetString("str_espacioDosPuntos", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_faenvio() As String
            Get
                Return ResourceManager.GetString("str_faenvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_faEnvioPorCliente() As String
            Get
                Return ResourceManager.GetString("str_faEnvioPorCliente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_FEnvio() As String
            Get
                Return ResourceManager.GetString("str_FEnvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_formato8Ceros() As String
            Get
                Return ResourceManager.GetString("str_formato8Ceros", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_FPago() As String
            Get
                Return ResourceManager.GetString("str_FPago", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_getAllLocalidades() As String
            Get
                Return ResourceManager.GetString("str_getAllLocalidades", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_getAllProvincias() As String
            Get
                Return ResourceManager.GetString("str_getAllProvincias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_id_cliente() As String
            Get
                Return ResourceManager.GetString("str_id_cliente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_id_fenvio() As String
            Get
                Return ResourceManager.GetString("str_id_fenvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_id_fpago() As String
            Get
                Return ResourceManager.GetString("str_id_fpago", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_id_localidad() As String
            Get
                Return ResourceManager.GetString("str_id_localidad", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_id_provincia() As String
            Get
                Return ResourceManager.GetString("str_id_provincia", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_idfenvio() As String
            Get
                Return ResourceManager.GetString("str_idfenvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_info() As String
            Get
                Return ResourceManager.GetString("str_info", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_limpiarControlesError() As String
            Get
                Return ResourceManager.GetString("str_limpiarControlesError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_listadoFEnvio() As String
            Get
                Return ResourceManager.GetString("str_listadoFEnvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_nombre() As String
            Get
                Return ResourceManager.GetString("str_nombre", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_obligRelleno() As String
            Get
                Return ResourceManager.GetString("str_obligRelleno", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_pleaseSelect() As String
            Get
                Return ResourceManager.GetString("str_pleaseSelect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_pregLimpiar() As String
            Get
                Return ResourceManager.GetString("str_pregLimpiar", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_provNoCorresp() As String
            Get
                Return ResourceManager.GetString("str_provNoCorresp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_selectMaxCodCliente() As String
            Get
                Return ResourceManager.GetString("str_selectMaxCodCliente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_separador() As String
            Get
                Return ResourceManager.GetString("str_separador", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_tclien() As String
            Get
                Return ResourceManager.GetString("str_tclien", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_telemdep() As String
            Get
                Return ResourceManager.GetString("str_telemdep", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_testadoCliente() As String
            Get
                Return ResourceManager.GetString("str_testadoCliente", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_tfactu() As String
            Get
                Return ResourceManager.GetString("str_tfactu", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_tfenvio() As String
            Get
                Return ResourceManager.GetString("str_tfenvio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_tlocal() As String
            Get
                Return ResourceManager.GetString("str_tlocal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ttreeLocal() As String
            Get
                Return ResourceManager.GetString("str_ttreeLocal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property str_ttreeProv() As String
            Get
                Return ResourceManager.GetString("str_ttreeProv", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tabla_ArticulosModificados() As String
            Get
                Return ResourceManager.GetString("tabla_ArticulosModificados", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tabla_Config() As String
            Get
                Return ResourceManager.GetString("tabla_Config", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tabla_LineasEntrega() As String
            Get
                Return ResourceManager.GetString("tabla_LineasEntrega", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Tambah_1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tambah_1", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tbl_Total() As String
            Get
                Return ResourceManager.GetString("tbl_Total", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tit_frmImprimir() As String
            Get
                Return ResourceManager.GetString("tit_frmImprimir", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tit_Iva() As String
            Get
                Return ResourceManager.GetString("tit_Iva", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tit_listadoEntregaCuenta() As String
            Get
                Return ResourceManager.GetString("tit_listadoEntregaCuenta", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property tit_precio() As String
            Get
                Return ResourceManager.GetString("tit_precio", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property titLstPedidos() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("titLstPedidos", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property titulo_Importe() As String
            Get
                Return ResourceManager.GetString("titulo_Importe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property todas() As String
            Get
                Return ResourceManager.GetString("todas", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtDescripcionNuevo() As String
            Get
                Return ResourceManager.GetString("txtDescripcionNuevo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property txtNombreNuevo() As String
            Get
                Return ResourceManager.GetString("txtNombreNuevo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property up_arrow() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("up_arrow", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Usuarios32() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Usuarios32", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ver() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ver", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property warning() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("warning", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property zaltabex_logo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zaltabex_logo", resourceCulture)
                Return CType(obj, Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
