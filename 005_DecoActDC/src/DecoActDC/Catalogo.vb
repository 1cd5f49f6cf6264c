' Holds one catalogue record as eight text values. The constructor fills all eight at once, and
' each matching property then reads or replaces its value as is, with no checks or conversion.
Namespace DecoActDC
''' <summary>
''' With no parameterless constructor, every instance must be built with all eight values, though
''' any of them can be changed later.
''' </summary>
Public Class Catalogo

#Region "Campos Privados"
    ''' <summary>
    ''' The fields start as whatever the constructor receives, including Nothing or empty strings.
    ''' </summary>
    Dim _nombre_catalogo As String
    Dim _fabricante As String
    Dim _catalogo As String
    Dim _catalogoDLS As String
    Dim _versionDLS As String
    Dim _versionDeco As String
    ''' <summary>
    ''' This value is kept as text, and nothing here checks its format.
    ''' </summary>
    Dim _tamaño As String
    Dim _cod_fab_cat As String
#End Region
#Region "Propiedades Publicas"

    ''' <summary>
    ''' Property members without a modifier are Public in VB, and the setters accept any string,
    ''' including Nothing.
    ''' </summary>
    Property nombre_catalogo() As String
        Get
            Return _nombre_catalogo
        End Get
        Set(ByVal value As String)
            _nombre_catalogo = value
        End Set
    End Property

    Property fabricante() As String
        Get
            Return _fabricante
        End Get
        Set(ByVal value As String)
            _fabricante = value
        End Set
    End Property
    Property catalogo() As String
        Get
            Return _catalogo
        End Get
        Set(ByVal value As String)
            _catalogo = value
        End Set
    End Property
    Property catalogoDLS() As String
        Get
            Return _catalogoDLS
        End Get
        Set(ByVal value As String)
            _catalogoDLS = value
        End Set
    End Property
    Property versionDLS() As String
        Get
            Return _versionDLS
        End Get
        Set(ByVal value As String)
            _versionDLS = value
        End Set
    End Property
    Property versionDeco() As String
        Get
            Return _versionDeco
        End Get
        Set(ByVal value As String)
            _versionDeco = value
        End Set
    End Property

    Property tamaño() As String
        Get
            Return _tamaño
        End Get
        Set(ByVal value As String)
            _tamaño = value
        End Set
    End Property

    Property cod_fab_cat() As String
        Get
            Return _cod_fab_cat
        End Get
        Set(ByVal value As String)
            _cod_fab_cat = value
        End Set
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' The parameters share the field names, so Me. is required. Without it, each line would assign
    ''' a parameter to itself and leave the field Nothing. All arguments are strings, so swapping
    ''' two of them still compiles.
    ''' </summary>
    Sub New(ByVal _nombre_catalogo As String, ByVal _fabricante As String, ByVal _catalogo As String, ByVal _catalogoDLS As String, ByVal _versionDLS As String, ByVal _versionDeco As String, ByVal _tamaño As String, ByVal _cod_fab_cat As String)
        Me._nombre_catalogo = _nombre_catalogo
        Me._fabricante = _fabricante
        Me._catalogo = _catalogo
        Me._catalogoDLS = _catalogoDLS
        Me._versionDLS = _versionDLS
        Me._versionDeco = _versionDeco
        Me._tamaño = _tamaño
        Me._cod_fab_cat = _cod_fab_cat
    End Sub
#End Region

End Class
End Namespace
