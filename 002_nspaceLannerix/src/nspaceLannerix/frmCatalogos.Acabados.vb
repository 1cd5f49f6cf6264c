' Declares, inside the frmCatalogos form, a record type for one finish entry, a list item that
' wraps such an entry, and a set of delegate types for panel and progress-bar operations. Acabados
' exposes its data as properties over private fields. Most are strings, while Active and Visible
' convert to and from Boolean, and three collection properties hand out the stored ArrayList or
' SortedList reference. CatalogItem pairs a key, title and note with one Acabados instance, and
' keeps that instance's reference rather than copying its values.
Namespace nspaceLannerix
Partial Public Class frmCatalogos
    Inherits Form

#Region "Declaración de clases"

    Partial Public Class Acabados


        ''' <summary>
        ''' Write-only: the code can be set here but cannot be read back through this property.
        ''' </summary>
        Friend WriteOnly Property Code As String
            Set(value As String)
                _code = value
            End Set
        End Property


        ''' <summary>
        ''' Name reads and writes _code2, not a field named after Name.
        ''' </summary>
        Friend Property Name As String
            Get
                Return _code2
            End Get
            Set(value As String)
                _code2 = value
            End Set
        End Property


        Friend Property Color As String
            Get
                Return _color
            End Get
            Set(value As String)
                _color = value
            End Set
        End Property


        Friend Property Material As String
            Get
                Return _material
            End Get
            Set(value As String)
                _material = value
            End Set
        End Property


        ''' <summary>
        ''' Stored as Boolean. The setter runs CBool, so "True" or "1" becomes True, while text that
        ''' is neither a Boolean word nor a number throws InvalidCastException. The getter then
        ''' returns "True" or "False", so setting "1" reads back as "True".
        ''' </summary>
        Friend Property Active As String
            Get
                Return CStr(_active)
            End Get
            Set(value As String)
                _active = CBool(value)
            End Set
        End Property


        ''' <summary>
        ''' Same Boolean round trip as Active, backed by _isSelectable.
        ''' </summary>
        Friend Property Visible As String
            Get
                Return CStr(_isSelectable)
            End Get
            Set(value As String)
                _isSelectable = CBool(value)
            End Set
        End Property


        ''' <summary>
        ''' Price, Unit, Texture and Reference are stored in _height, _background, _subtitle and
        ''' _imagePath respectively, so code that writes those fields directly changes what these
        ''' properties return.
        ''' </summary>
        Friend Property Price As String

            Get
                Return _height
            End Get
            Set(value As String)

                _height = value

            End Set

        End Property


        Friend Property Unit As String

            Get
                Return _background
            End Get
            Set(value As String)
                _background = value
            End Set

        End Property


        Friend Property Notes As String

            Get
                Return _notes
            End Get
            Set(value As String)
                _notes = value
            End Set

        End Property


        Friend Property Texture As String

            Get
                Return _subtitle
            End Get
            Set(value As String)
                _subtitle = value
            End Set

        End Property


        ''' <summary>
        ''' Write-only, like Code and Alias: the value can be assigned but not read back through a
        ''' property.
        ''' </summary>
        Friend WriteOnly Property Order As Integer

            Set(value As Integer)
                _order = value
            End Set

        End Property


        ''' <summary>
        ''' Sizes, Lookup and Tags return the held collection object itself, so a caller that adds
        ''' or removes entries changes what this instance holds.
        ''' </summary>
        Friend Property Sizes As ArrayList

            Get
                Return _finishes
            End Get
            Set(value As ArrayList)

                _finishes = value

            End Set

        End Property


        Friend Property Lookup As SortedList

            Get
                Return _lookup
            End Get
            Set(value As SortedList)

                _lookup = value

            End Set

        End Property


        Friend Property Tags As ArrayList

            Get
                Return _extraOptions
            End Get
            Set(value As ArrayList)

                _extraOptions = value

            End Set

        End Property


        Friend Property Label As String

            Get
                Return _label
            End Get
            Set(value As String)

                _label = value

            End Set

        End Property


        ''' <summary>
        ''' Bracketed because Alias is a Visual Basic keyword.
        ''' </summary>
        Friend WriteOnly Property [Alias] As String

            Set(value As String)

                _alias = value

            End Set

        End Property


        Friend Property Reference As String

            Get
                Return _imagePath
            End Get
            Set(value As String)

                _imagePath = value

            End Set

        End Property


        Friend Property Comment As String

            Get
                Return _comment
            End Get
            Set(value As String)

                _comment = value

            End Set

        End Property

    End Class

    Private Class CatalogItem

        Private _key As String
        Private _title As String
        Private _description As String
        Private _note As String
        Private _finish As frmCatalogos.Acabados
        Private _position As Integer

        ''' <summary>
        ''' Title fills both _title and _description, so Description starts equal to Title and can
        ''' later be changed while Title stays fixed. The constructor only reads position, which is
        ''' ByRef. Its value is copied, so later changes to the caller's variable do not reach
        ''' _position.
        ''' </summary>
        Public Sub New(key As String, title As String, note As String, finish As frmCatalogos.Acabados, ByRef position As Integer)
            _key = key
            _title = title
            _description = title
            _note = note
            _finish = finish
            _position = position
        End Sub


        Friend ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property


        Friend ReadOnly Property Title As String
            Get
                Return _title
            End Get
        End Property


        Friend Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = value
            End Set
        End Property


        Friend Property Note As String
            Get
                Return _note
            End Get
            Set(value As String)
                _note = value
            End Set
        End Property


        ''' <summary>
        ''' Returns the same Acabados object passed to the constructor, so any holder of that
        ''' reference sees edits made through it.
        ''' </summary>
        Friend ReadOnly Property Finish As frmCatalogos.Acabados
            Get
                Return _finish
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Delegate signatures for operations that take a target control: showing or hiding a progress
    ''' bar or control, and refreshing, filling, clearing or adding one item to a FlowLayoutPanel.
    ''' </summary>
    Private Delegate Sub ProgressBarStateHandler(bar As ToolStripProgressBar, visible As Boolean)
    Private Delegate Sub ControlVisibleHandler(control As Control, visible As Boolean)
    Private Delegate Sub PanelRefreshHandler(panel As FlowLayoutPanel)
    Private Delegate Sub PanelFillHandler(panel As FlowLayoutPanel, items As Object())
    Private Delegate Sub PanelClearHandler(panel As FlowLayoutPanel)
    Private Delegate Sub PanelAddHandler(panel As FlowLayoutPanel, item As Object)

#End Region

End Class
End Namespace
