' Carries one record of pricing and descriptive values through the program. The constructor
' receives every value at once and copies each into a private field, and the Friend getters hand
' those values back unchanged to code in the same assembly. No member changes a field after
' construction, so each instance is a fixed snapshot. The three special-dimension flags are the
' only values converted on the way in and again on the way out. The error flag and its text travel
' alongside the data instead of being raised.
Imports nspaceLannerix

Namespace nspaceLannerix.Lannerix
Public Class DatosDLS

    Private p_plus As String
    Private p_valor_punto As Double
    Private p_referencia As String
    Private p_medicion As String
    Private p_unidad As String
    Private p_formulaMedicion As String
    Private p_valor_punto_minimo As Double
    Private p_valor_punto_maximo As Double
    Private p_resumen As String
    Private p_texto_fijo As String
    Private p_descripcion As String
    Private p_nombreCatalogo As String
    Private p_codigoFabricante As String
    Private p_codigoCatalogo As String
    Private p_orden_dls As String
    Private p_texto_posiciones As String
    ''' <summary>
    ''' These three are held as String even though the constructor receives Booleans for them and
    ''' their getters return Booleans.
    ''' </summary>
    Private p_especialAlto As String
    Private p_especialFondo As String
    Private p_especialLargo As String
    ''' <summary>
    ''' These are the names paired with the three flags above; the constructor takes them before the
    ''' flags, in the same alto, largo, fondo order.
    ''' </summary>
    Private p_especialAlto_getEspecialAlto As String
    Private p_especialLargo_getEspecialLargo As String
    Private p_especialFondo_getEspecialFondo As String
    Private p_ignoraIncrementoEspecial As Boolean
    Private p_es_decodata As Boolean = False
    Private p_funcion_aux As String
    Private p_funcion_calcula As String
    ''' <summary>
    ''' The constructor overwrites these initial values, so an instance built through it carries
    ''' whatever flag and text the caller passed.
    ''' </summary>
    Private p_error As Boolean = False
    Private p_texto_error As String = "Constructor DST correcto"
    Private p_importe_especial As Double

    ''' <summary>
    ''' Arguments are positional, and their order differs from the field declarations, for example
    ''' point value before plus and summary before description. Many neighbouring parameters share
    ''' the String type, so swapping two of them still compiles while storing values in the wrong
    ''' fields.
    ''' </summary>
    Public Sub New(ByVal p_valor_punto As Double, ByVal p_plus As String, ByVal p_valor_punto_minimo As Double, _
                ByVal p_valor_punto_maximo As Double, ByVal p_resumen As String, ByVal p_descripcion As String, _
                ByVal p_referencia As String, ByVal p_medicion As String, ByVal p_unidad As String, _
                ByVal p_formulaMedicion As String, ByVal p_nombreCatalogo As String, ByVal p_codigoFabricante As String, ByVal p_codigoCatalogo As String, _
                ByVal p_orden_dls As String, ByVal p_texto_posiciones As String, _
                ByVal p_especialAlto_getEspecialAlto As String, _
                ByVal p_especialLargo_getEspecialLargo As String, _
                ByVal p_especialFondo_getEspecialFondo As String, _
                ByVal p_especialAlto As Boolean, _
                ByVal p_especialLargo As Boolean, _
                ByVal p_especialFondo As Boolean, _
                ByVal p_ignoraIncrementoEspecial As Boolean, _
                ByVal p_es_decodata As Boolean, _
                ByVal p_funcion_aux As String, ByVal p_funcion_calcula As String, ByVal p_error As Boolean, ByVal p_texto_error As String, _
                ByVal p_importe_especial As Double)
        ' Each parameter has its field's name, so Me. is what makes these lines write the field.
        ' Without it the parameter would be assigned to itself and the field would keep its
        ' default.
        Me.p_valor_punto = p_valor_punto
        Me.p_plus = p_plus
        Me.p_valor_punto_minimo = p_valor_punto_minimo
        Me.p_valor_punto_maximo = p_valor_punto_maximo
        Me.p_resumen = p_resumen
        ' No parameter supplies this text, so every instance starts with an empty string.
        Me.p_texto_fijo = ""
        Me.p_descripcion = p_descripcion
        Me.p_referencia = p_referencia
        Me.p_medicion = p_medicion
        Me.p_unidad = p_unidad
        Me.p_formulaMedicion = p_formulaMedicion
        Me.p_nombreCatalogo = p_nombreCatalogo
        Me.p_codigoFabricante = p_codigoFabricante
        Me.p_codigoCatalogo = p_codigoCatalogo
        Me.p_orden_dls = p_orden_dls
        Me.p_texto_posiciones = p_texto_posiciones
        ' Assigning a Boolean to these String fields converts it implicitly, for example True is
        ' stored as "True"; this relies on Option Strict being off.
        Me.p_especialAlto = p_especialAlto
        Me.p_especialLargo = p_especialLargo
        Me.p_especialFondo = p_especialFondo
        Me.p_especialAlto_getEspecialAlto = p_especialAlto_getEspecialAlto
        Me.p_especialLargo_getEspecialLargo = p_especialLargo_getEspecialLargo
        Me.p_especialFondo_getEspecialFondo = p_especialFondo_getEspecialFondo
        Me.p_ignoraIncrementoEspecial = p_ignoraIncrementoEspecial
        Me.p_es_decodata = p_es_decodata
        Me.p_funcion_aux = p_funcion_aux
        Me.p_funcion_calcula = p_funcion_calcula
        Me.p_error = p_error
        Me.p_texto_error = p_texto_error
        Me.p_importe_especial = p_importe_especial
    End Sub

    ''' <summary>
    ''' Each getter assigns to its own name to set the return value, which works the same as Return.
    ''' </summary>
    Friend Function GetPointValue() As Double
        GetPointValue = Me.p_valor_punto
    End Function

    Friend Function GetPlus() As String
        GetPlus = Me.p_plus
    End Function

    Friend Function GetMinimumPointValue() As Double
        GetMinimumPointValue = Me.p_valor_punto_minimo
    End Function

    Friend Function GetSpecialAmount() As Double
        GetSpecialAmount = p_importe_especial
    End Function

    Friend Function GetMaximumPointValue() As Double
        GetMaximumPointValue = Me.p_valor_punto_maximo
    End Function

    Friend Function GetSummary() As String
        GetSummary = Me.p_resumen
    End Function

    Friend Function GetDescription() As String
        GetDescription = Me.p_descripcion
    End Function

    Friend Function GetReference() As String
        GetReference = Me.p_referencia
    End Function

    Friend Function GetMeasurement() As String
        GetMeasurement = Me.p_medicion
    End Function

    Friend Function GetUnit() As String
        GetUnit = Me.p_unidad
    End Function

    Friend Function GetMeasurementFormula() As String
        GetMeasurementFormula = Me.p_formulaMedicion
    End Function

    Friend Function GetCatalogName() As String
        GetCatalogName = Me.p_nombreCatalogo
    End Function

    Friend Function GetDlsOrder() As String
        GetDlsOrder = Me.p_orden_dls
    End Function

    Friend Function GetPositionsText() As String
        GetPositionsText = Me.p_texto_posiciones
    End Function

    ''' <summary>
    ''' CBool reverses the stored text, so "True" comes back as True and "False" as False, and the
    ''' caller's original flag survives the round trip.
    ''' </summary>
    Friend Function GetSpecialHeight() As Boolean
        GetSpecialHeight = CBool(Me.p_especialAlto)
    End Function

    Friend Function GetSpecialLength() As Boolean
        GetSpecialLength = CBool(Me.p_especialLargo)
    End Function

    Friend Function GetSpecialDepth() As Boolean
        GetSpecialDepth = CBool(Me.p_especialFondo)
    End Function

    Friend Function GetSpecialHeightName() As String
        GetSpecialHeightName = Me.p_especialAlto_getEspecialAlto
    End Function

    Friend Function GetSpecialLengthName() As String
        GetSpecialLengthName = Me.p_especialLargo_getEspecialLargo
    End Function

    Friend Function GetSpecialDepthName() As String
        GetSpecialDepthName = Me.p_especialFondo_getEspecialFondo
    End Function

    ''' <summary>
    ''' The error state is exposed only through this flag and GetErrorText, not an exception, so the
    ''' other getters still return their stored values when it is True.
    ''' </summary>
    Friend Function GetHasError() As Boolean
        GetHasError = Me.p_error
    End Function

    Friend Function GetErrorText() As String
        GetErrorText = Me.p_texto_error
    End Function

    Friend Function GetIgnoresSpecialIncrement() As Boolean
        GetIgnoresSpecialIncrement = Me.p_ignoraIncrementoEspecial
    End Function

    Friend Function GetIsDecodata() As Boolean
        GetIsDecodata = Me.p_es_decodata
    End Function

    Friend Function GetAuxFunction() As String
        GetAuxFunction = Me.p_funcion_aux
    End Function

    Friend Function GetCalculateFunction() As String
        GetCalculateFunction = Me.p_funcion_calcula
    End Function


End Class
End Namespace
