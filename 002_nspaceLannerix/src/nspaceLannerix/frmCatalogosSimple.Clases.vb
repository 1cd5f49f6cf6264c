Namespace nspaceLannerix
''' <summary>
''' The setters the window's code calls on its finish, entity and item classes (frmCatalogosSimple.Acabados.vb),
''' each storing into the field that the same value fills where the code sets it as a property.
''' </summary>
Partial Public Class frmCatalogosSimple
    Friend WithEvents ThumbnailPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CanvasCloseButton As System.Windows.Forms.Button
    ''' <summary>
    ''' One statement declares three separate Label fields, each with WithEvents, so handlers bound
    ''' through Handles stay attached when any of the fields is reassigned.
    ''' </summary>
    Friend WithEvents DefaultValueLabel, NameCaptionLabel, ParentCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HintToolTip As System.Windows.Forms.ToolTip
    Private nodoAcabado As TreeNode
    ''' <summary>
    ''' The control is created with the form; ReadOnly fixes only the reference, so its properties
    ''' can still be changed.
    ''' </summary>
    Private ReadOnly QueryPictureBox As New System.Windows.Forms.PictureBox
    Private ReadOnly idiomas As New System.Windows.Forms.ComboBox

    Private Class NodeSelection
    End Class

    Partial Public Class Acabados
        ''' <summary>
        ''' This stores the caller's ArrayList itself, not a copy, so later addItem calls append to
        ''' that same list and the caller sees the additions.
        ''' </summary>
        Friend Sub setListaFila(ByVal v As ArrayList)
            _finishes = v
        End Sub
        ''' <summary>
        ''' The item is appended to whichever list setListaFila stored last, so _finishes must
        ''' already hold a list when this runs.
        ''' </summary>
        Friend Sub addItem(ByVal v As String)
            _finishes.Add(v)
        End Sub
        ''' <summary>
        ''' The item is appended to _extras, which ListaVariosAcabadoCombinaciones replaces; items
        ''' added before that call stay in the old list, not the new one.
        ''' </summary>
        Friend Sub addItemCodigo(ByVal v As String)
            _extras.Add(v)
        End Sub
        Friend Sub addItemValor(ByVal v As String)
            _alternatives.Add(v)
        End Sub
        Friend Sub setCampoDescRef(ByVal v As String)
            _position = v
        End Sub
        Friend Sub setAlias(ByVal v As String)
            _label = v
        End Sub
        Friend Sub setCodigoCombinacion(ByVal v As String)
            _category = v
        End Sub
        Friend Sub setCodigo(ByVal v As String)
            _title = v
        End Sub
        Friend Sub setCodigoCombinacion2(ByVal v As String)
            _notes = v
        End Sub
        ''' <summary>
        ''' Despite the list-like name, this is a setter that keeps the given SortedList as
        ''' _selectedFinishes, shared with the caller.
        ''' </summary>
        Friend Sub listaCodigoPosiciones(ByVal v As SortedList)
            _selectedFinishes = v
        End Sub
        Friend Sub setCodigoRef(ByVal v As String)
            _style = v
        End Sub
        Friend Sub setDescRef(ByVal v As String)
            _group = v
        End Sub
        ''' <summary>
        ''' This replaces _extras outright, so it must come before any addItemCodigo calls whose
        ''' items should end up in this list.
        ''' </summary>
        Friend Sub ListaVariosAcabadoCombinaciones(ByVal v As ArrayList)
            _extras = v
        End Sub
        Friend Sub setNombre(ByVal v As String)
            _summary = v
        End Sub
        ''' <summary>
        ''' The Double is written into _id; no price field is touched here.
        ''' </summary>
        Friend Sub setPrecio(ByVal v As Double)
            _id = v
        End Sub
        ' Codes, code order and measurements are the width, depth and length kept in Code, Material and Color.
        Friend Sub setCodigos(ByVal v As String)
            _code = v
        End Sub
        Friend Sub setOrdenCodigos(ByVal v As String)
            _material = v
        End Sub
        Friend Sub setMedidas(ByVal v As String)
            _color = v
        End Sub
    End Class

    Partial Public Class Entidad
        ''' <summary>
        ''' These three fields are written only by modificarCanto, modificarLargura and
        ''' modificarGrancho below, and they hold Nothing until those run.
        ''' </summary>
        Private _canto, _largura, _grancho As String
        Friend Sub SetName(ByVal v As String)
            _name = v
        End Sub
        Friend Sub SetCode(ByVal v As String)
            _code = v
        End Sub
        Friend Sub SetValue(ByVal v As String)
            _subgroup = v
        End Sub
        Friend Sub SetImage(ByVal v As Image)
            _image = v
        End Sub
        Friend Sub SetFileName(ByVal v As String)
            _fileName = v
        End Sub
        ''' <summary>
        ''' This writes the same _thumbnail field as modificarTotal, so whichever of the two runs
        ''' last decides the value.
        ''' </summary>
        Friend Sub SetPrecioOculto(ByVal v As String)
            _thumbnail = v
        End Sub
        Friend Sub modificarTotal(ByVal v As String)
            _thumbnail = v
        End Sub
        Friend Sub SetUnidad(ByVal v As String)
            _unit = v
        End Sub
        Friend Sub setCodigoFabricante(ByVal v As String)
            _note = v
        End Sub
        Friend Sub setTienePdfCombinadoCountries(ByVal v As Boolean)
            _active = v
        End Sub
        Friend Sub modificarMedidas(ByVal v As String)
            _group = v
        End Sub
        Friend Sub modificarCanto(ByVal v As String)
            _canto = v
        End Sub
        Friend Sub modificarLargura(ByVal v As String)
            _largura = v
        End Sub
        Friend Sub modificarGrancho(ByVal v As String)
            _grancho = v
        End Sub
        ''' <summary>
        ''' The method gives read access only, returning _cumulative as stored; none of the setters
        ''' here change it.
        ''' </summary>
        Friend Function obtenerCalculoForzado() As Boolean
            Return _cumulative
        End Function
        ''' <summary>
        ''' Each list setter from here on keeps the caller's ArrayList reference, so later changes
        ''' to that list also show in the entity.
        ''' </summary>
        Friend Sub SetTempComposicion(ByVal v As ArrayList)
            _details = v
        End Sub
        Friend Sub SetListaElementos(ByVal v As ArrayList)
            _sections = v
        End Sub
        Friend Sub SetListaPrecios(ByVal v As ArrayList)
            _rows = v
        End Sub
        Friend Sub SetListaPreciosElem(ByVal v As ArrayList)
            _options = v
        End Sub
        Friend Sub SetListaMedElem(ByVal v As ArrayList)
            _components = v
        End Sub
        Friend Sub SetListaAlternativas(ByVal v As ArrayList)
            _layers = v
        End Sub
        Friend Sub SetListaMedidas(ByVal v As ArrayList)
            _variants = v
        End Sub
        Friend Sub SetListaElementosGrupo(ByVal v As ArrayList)
            _categories = v
        End Sub
        Friend Sub SetListaPreciosGrupo(ByVal v As ArrayList)
            _links = v
        End Sub
        Friend Sub SetListaCantidadGrupo(ByVal v As ArrayList)
            _attributes = v
        End Sub
    End Class

    Partial Private Class CatalogItem
        ''' <summary>
        ''' This stores into _name; with setPrecioFinal and setCantidad, it fills the name, price
        ''' and stock of one catalogue item.
        ''' </summary>
        Friend Sub setDescRef(ByVal v As String)
            _name = v
        End Sub
        Friend Sub setPrecioFinal(ByVal v As Double)
            _price = v
        End Sub
        Friend Sub setCantidad(ByVal v As Double)
            _stock = v
        End Sub
    End Class
    ' Called only from OnAcceptClick, which nothing wires. No file holds their bodies and their
    ' callers do not show what they write, so they only log that they were reached (README).
    Private Sub SaveCatalogDetails()
        DataLayer.DL_General.escribirFicheroLog("frmCatalogosSimple.SaveCatalogDetails")
    End Sub
    ''' <summary>
    ''' Like SaveCatalogDetails, this only writes its qualified name to the log file through
    ''' DL_General.escribirFicheroLog.
    ''' </summary>
    Private Sub NuevaSubEntidad_DLPROAUX()
        DataLayer.DL_General.escribirFicheroLog("frmCatalogosSimple.NuevaSubEntidad_DLPROAUX")
    End Sub
End Class
End Namespace
