Namespace nspaceLannerix
''' <summary>
''' Names the order window reads its detail data by: the tables and columns of an order's lines
''' (named as the line controls' own fields), the code separators and the row states.
''' </summary>
Partial Public Class frmGestionPedidosFabrica
    ''' <summary>
    ''' Column constants for the composiciones table start with CAMPO_COMPOS and those for elementos
    ''' with CAMPO_ELEMENTOS; each set is separate, so renaming a column means editing only its own
    ''' table's constant.
    ''' </summary>
    Friend Const TBL_ELEMENTOS As String = "elementos"
    Friend Const TBL_COMPOSICIONES As String = "composiciones"
    ''' <summary>
    ''' Holds the same text as CAMPO_ELEMENTOS_CODIGO_COMPO, and the FABRICANTE pair matches
    ''' likewise, yet they are separate constants, so changing one does not change its twin.
    ''' </summary>
    Friend Const CAMPO_COMPOS_CODIGO_COMPO As String = "compo"
    Friend Const CAMPO_COMPOS_FABRICANTE As String = "fabricante"
    Friend Const CAMPO_COMPOS__BBDD_COMPOS As String = "compo_dbf"
    Friend Const CAMPO_ELEMENTOS_ACABADOS As String = "acabados"
    ''' <summary>
    ''' Each element row has two sets of three measures: alto, fondo and largo here, and origalto,
    ''' origfondo and origlargo further down, all separate columns.
    ''' </summary>
    Friend Const CAMPO_ELEMENTOS_ALTO_NEW As String = "alto"
    Friend Const CAMPO_ELEMENTOS_CANTIDAD As String = "cantidad"
    Friend Const CAMPO_ELEMENTOS_CODIGO_CATALOGO As String = "codigo_catalogo"
    Friend Const CAMPO_ELEMENTOS_CODIGO_COMPO As String = "compo"
    Friend Const CAMPO_ELEMENTOS_DECO_ENTITY As String = "decoentity"
    Friend Const CAMPO_ELEMENTOS_DESCRICAT As String = "des"
    ''' <summary>
    ''' Holds the same column text as CAMPO_ELEMENTOS_RESUMEN_ESPECIAL, so both names read one
    ''' column; editing only one of them would make them read different columns.
    ''' </summary>
    Friend Const CAMPO_ELEMENTOS_DESC_ESPECIAL As String = "res_especial"
    Friend Const CAMPO_ELEMENTOS_DTO As String = "dto"
    Friend Const CAMPO_ELEMENTOS_ESPECIAL As String = "especial"
    Friend Const CAMPO_ELEMENTOS_FABRICANTE As String = "fabricante"
    Friend Const CAMPO_ELEMENTOS_FONDO_NEW As String = "fondo"
    Friend Const CAMPO_ELEMENTOS_FORMULA_MEDICION As String = "formula_medicion"
    Friend Const CAMPO_ELEMENTOS_ID As String = "id"
    Friend Const CAMPO_ELEMENTOS_ID_FOTOGRAFIA As String = "id_fotografia"
    Friend Const CAMPO_ELEMENTOS_ID_PEDIDO As String = "id_pedido"
    Friend Const CAMPO_ELEMENTOS_IMPORTE As String = "importe"
    Friend Const CAMPO_ELEMENTOS_IMPORTE_ESPECIAL As String = "importe_especial"
    Friend Const CAMPO_ELEMENTOS_IMPORTE_GRUPO As String = "importe_grupo"
    Friend Const CAMPO_ELEMENTOS_IMPORTE_NETO As String = "importe_neto"
    Friend Const CAMPO_ELEMENTOS_IMPORTE_NETO_GRUPO As String = "importe_neto_grupo"
    Friend Const CAMPO_ELEMENTOS_LARGO_NEW As String = "largo"
    Friend Const CAMPO_ELEMENTOS_MARCADA As String = "marcada"
    Friend Const CAMPO_ELEMENTOS_MEDICION As String = "medicion"
    Friend Const CAMPO_ELEMENTOS_NOMBRE_CATALOGO As String = "nombre_catalogo"
    Friend Const CAMPO_ELEMENTOS_OBSERVACIONES As String = "obs"
    Friend Const CAMPO_ELEMENTOS_ORDEN_LINEA As String = "orden_linea"
    Friend Const CAMPO_ELEMENTOS_ORIGALTO As String = "origalto"
    Friend Const CAMPO_ELEMENTOS_ORIGFONDO As String = "origfondo"
    Friend Const CAMPO_ELEMENTOS_ORIGLARGO As String = "origlargo"
    Friend Const CAMPO_ELEMENTOS_PARAMETROS As String = "parametros"
    Friend Const CAMPO_ELEMENTOS_PRECIO As String = "precio"
    Friend Const CAMPO_ELEMENTOS_PRECIO_GRUPO As String = "precio_grupo"
    Friend Const CAMPO_ELEMENTOS_PRECIO_MAXIMO As String = "precio_maximo"
    Friend Const CAMPO_ELEMENTOS_PRECIO_MINIMO As String = "precio_minimo"
    Friend Const CAMPO_ELEMENTOS_PUNTO As String = "punto"
    Friend Const CAMPO_ELEMENTOS_REF As String = "ref"
    Friend Const CAMPO_ELEMENTOS_REFERENCIADBF As String = "refDBF"
    Friend Const CAMPO_ELEMENTOS_RESUMEN As String = "res"
    Friend Const CAMPO_ELEMENTOS_RESUMEN_ESPECIAL As String = "res_especial"
    Friend Const CAMPO_ELEMENTOS_RESUMEN_PARAMETRICO As String = "res_parametrico"
    Friend Const CAMPO_ELEMENTOS_SIMX As String = "sim_x"
    Friend Const CAMPO_ELEMENTOS_SIMZ As String = "sim_z"
    Friend Const CAMPO_ELEMENTOS_STYLE As String = "style"
    Friend Const CAMPO_ELEMENTOS_TIPO As String = "tipo"
    Friend Const CAMPO_ELEMENTOS_UNIDAD As String = "unidad"
    Friend Const CAMPO_ELEMENTOS__ID_PADRE As String = "id_padre"
    ' Fabricante and catalogue in a catalogue code, and in a catalogue file name, are joined by "_".
    Friend Const MARCA_CONCATENACION As String = "_"
    Friend Const ELEM_MARCA_CONCATENACION As String = MARCA_CONCATENACION
    Friend Const GRUPO_MARCA_CONCATENACION As String = MARCA_CONCATENACION
    Friend Const SEPARADOR_ID As String = MARCA_CONCATENACION
    Friend Const LINEATEXTO_CONCATENA As String = MARCA_CONCATENACION
    Friend Const LINEATEXTO_CONCATENA_SEARCH As String = MARCA_CONCATENACION
    ' A composition whose code is emptied gets no header.
    Friend Const GC_ELEMENT_COMPO_DESCATIVAR As String = ""
    ''' <summary>
    ''' Named as an inactive state, and it holds False.
    ''' </summary>
    Friend Const GC_INACTIVE As Boolean = False

    ''' <summary>
    ''' A property rather than a Const, because VB allows Const only for primitive types and String,
    ''' not Color; each read returns gg_color_fila_marcada as it is at that moment.
    ''' </summary>
    Friend Shared ReadOnly Property GG_COLORFILAMARCADA As Color
        Get
            Return gg_color_fila_marcada
        End Get
    End Property

    ''' <summary>
    ''' Texts of the order's submit check.
    ''' </summary>
    Friend Class StringsGestionPedidosFabrica
        Friend Const ObligatorioCodigoCliente As String = "La referencia del pedido es obligatoria."
        ''' <summary>
        ''' Bracketed because Error is a Visual Basic keyword; the brackets let it serve as a member
        ''' name.
        ''' </summary>
        Friend Const [Error] As String = "Error"
        Friend Const Info As String = ""
        ''' <summary>
        ''' Ends in a colon and a space so text appended after it reads as its message.
        ''' </summary>
        Friend Const txtCodigoClienteKeyDown As String = "OnSubmitClick: "
    End Class
End Class
End Namespace

Namespace nspaceLannerix.Lannerix
''' <summary>
''' Start values of frmGestionPedidosFabrica's selection state: nothing selected ("-1") and no
''' reference, order code, value or group yet.
''' </summary>
Friend Module EstadoInicialPedido
    ''' <summary>
    ''' Module members can be used unqualified inside nspaceLannerix.Lannerix without naming the
    ''' module, so these start values read like plain names to the form.
    ''' </summary>
    Friend Const IDCABECERAPRESPUESTOS As String = ""
    Friend Const IDClienteCabeceraPresupuestos As String = ""
    Friend Const numeroPresupuesto As String = ""
    ''' <summary>
    ''' Kept as the text "-1" like the other String start values, so a check for nothing selected
    ''' compares against the string "-1", not the number.
    ''' </summary>
    Friend Const CODIGOCOMERCIAL As String = "-1"
    Friend Const ENTIDAD As String = ""
End Module
End Namespace
