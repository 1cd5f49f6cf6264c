' Fills the catalog form's detail list with the concepts of the selected catalog, and defines
' three nested data holders. PopulateCatalogList takes the catalog key from the Tag of the
' selected ItemsListView item and filters the param_cat table of _catalogDataSet. It keeps only
' rows that have a matching image file in the catalogs folder and adds one coloured ListViewItem
' per kept row. It then hides the output buttons and the split container. When
' _lastSelectedCatalog is set, it reads mano_catalogo and either clears the detail panels or
' reselects the remembered concept and calls SelectCatalogItem, depending on ShowInactiveCheckBox.
' Acabados, Entidad and CatalogItem only hold values set through constructors and properties, and
' CatalogItem keeps a reference to an Acabados.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace nspaceLannerix
Partial Public Class frmCatalogosSimple
    Inherits Form

#Region " Cargar datos "

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads the ItemsListView selection,
    ''' ShowInactiveCheckBox and _lastSelectedCatalog, and works only through side effects on
    ''' DetailListView, the tabs, the buttons and the detail panels.
    ''' </summary>
    Private Sub PopulateCatalogList()

        Try
            ' With no selection the method returns before anything is cleared, so the previous
            ' concept list and panels stay as they were.
            If ItemsListView.SelectedItems.Count = 0 Then Return

            ' Only the first selected item is used, and its Tag is the catalog key for both the
            ' row filter and the image file pattern.
            Dim id_cat As String = ItemsListView.SelectedItems.Item(0).Tag

            SecondTabPage.Text = "CONCEPTOS"
            ' The list is rebuilt from scratch on each call, so calling again does not duplicate
            ' items.
            DetailListView.Items.Clear()

            ' DataTable.Select matches the catalogo column exactly against the key. For example,
            ' key C01 gives the filter catalogo='C01'. No sort argument is given, so rows come
            ' back in table order and the list follows that order.
            Dim _rows As DataRow() = _catalogDataSet.Tables("param_cat").Select("catalogo='" & _
                                      ItemsListView.SelectedItems.Item(0).Tag & "'")

            Dim lvi As ListViewItem
            For Each dr As DataRow In _rows
                ' The folder path comes from AppGlobals.AppData.gg_rutaCatalogosLanneRix and is
                ' reopened for every row. If the folder does not exist, GetFiles throws
                ' DirectoryNotFoundException, which jumps to the catch and leaves the list partly
                ' filled.
                Dim dir As New DirectoryInfo(AppGlobals.AppData.gg_rutaCatalogosLanneRix)
                ' The wildcard pattern is the catalog key, a dash, any text, a dash, the row tag
                ' and .jpg. For example, catalog C01 and tag A5 give C01-*-A5.jpg, which matches
                ' C01-2-A5.jpg. Only a match is needed; the file itself is not opened here.
                Dim Files As FileInfo() = dir.GetFiles _
                    (ItemsListView.SelectedItems.Item(0).Tag & "-*-" & dr.Item("tag") & ".jpg")

                If Files.Length = 0 Then 'VERIFICA SI EXISTE EL ARCHIVO DE IMAGEN. SI NO EXISTE, NO PERMITE CARGAR DATOS
                    Continue For
                End If


                ' VB And does not short-circuit, so the empresa value is converted even when the
                ' box is checked. With the box unchecked, rows whose empresa is false are dropped;
                ' with it checked, they stay and are painted red below.
                If ShowInactiveCheckBox.Checked = False And Not dr.Item("empresa") Then
                    Continue For
                End If

                lvi = New ListViewItem

                ' Red marks rows whose empresa is false, which can only appear when
                ' ShowInactiveCheckBox is checked; all other rows are black.
                If Not dr.Item("empresa") Then
                    lvi.ForeColor = Color.Red
                Else
                    lvi.ForeColor = Color.Black
                End If

                ' Text priority: if nombre1 has a value, use nombre3 when cod_prov is non-empty,
                ' else nombre2; if nombre1 is DBNull, use the tag; the desc branch runs only when
                ' c_resumen is DBNull. Every choice is trimmed and uppercased.
                If Not IsDBNull(dr.Item("c_resumen")) Then
                    If Not IsDBNull(dr.Item("nombre1")) Then

                        ' A DBNull cod_prov turns into an empty string through ToString, so that
                        ' case falls through to nombre2.
                        If dr.Item("cod_prov").ToString.Length > 0 Then
                            ' A DBNull nombre3 turns into an empty string, so the item then shows
                            ' no text.
                            lvi.Text = dr.Item("nombre3").ToString.Trim.ToUpper
                        Else
                            lvi.Text = dr.Item("nombre2").ToString.Trim.ToUpper
                        End If
                    Else
                        lvi.Text = dr.Item("tag").ToString.Trim.ToUpper
                    End If
                Else
                    lvi.Text = dr.Item("desc").ToString.Trim.ToUpper
                End If

                ' The Tag is trimmed and uppercased, and the later reselection compares it with
                ' _lastSelectedCatalog by plain equality. A remembered id in another case or with
                ' spaces will not match. A DBNull tag makes CStr throw, which ends the loop in the
                ' catch.
                lvi.Tag = CStr(dr.Item("tag")).Trim.ToUpper
                DetailListView.Items.Add(lvi)

            Next

            ' These controls are hidden whether or not any row was added, so an empty concept list
            ' still hides printing, export, close and the split container.
            PrintButton.Visible = False
            ExportButton.Visible = False
            CloseButton.Visible = False
            OuterSplitContainer.Visible = False

            DetailTabs.SelectedIndex = 0
            ' DetailTabPage gets the translated caption, while SecondTabPage keeps the literal
            ' text set at the top.
            DetailTabPage.Text = DataLayer.DL_General.traducir("CONCEPTOS")

            ' With no remembered concept the method ends here, and the detail panels keep whatever
            ' they showed before.
            If _lastSelectedCatalog Is Nothing Then Exit Sub

            ' The filter needs both catalogo and id to match. Only the first returned row is
            ' examined, so when there are duplicates the first in table order decides.
            Dim rows As DataRow() = _catalogDataSet.Tables("mano_catalogo").Select("catalogo='" & _
                                  ItemsListView.SelectedItems.Item(0).Tag & "' and id='" & _lastSelectedCatalog & "'")

            If Not ShowInactiveCheckBox.Checked Then 'Si se muestran solo conceptos de la empresa

                If rows.Length > 0 Then
                    ' For a Boolean tipo column, this branch runs only when tipo is False; when
                    ' tipo is True nothing is cleared and the panels keep their content.
                    If Not rows(0).Item("tipo") Then
                        ' Every detail panel is emptied and the grid and footer are hidden, but
                        ' _lastSelectedCatalog is not reset. A later call with the box still
                        ' unchecked reaches this same check again.
                        Me.StatusLabel.Text = "NO FOUND"
                        Me.CategoryTree.Nodes.Clear()
                        Me.ButtonFlowPanel.Controls.Clear()
                        Me.GridLayoutPanel.Visible = False
                        Me.GridLayoutPanel.Controls.Clear()
                        Me.FooterPanel.Visible = False
                        Me.SecondaryTree.Nodes.Clear()
                    End If
                End If

            Else    'Todos los conceptos

                If rows.Length > 0 Then
                    If Not rows(0).Item("tipo") Then
                        ' Linear search that selects the first item whose Tag equals the
                        ' remembered id, then stops. If no item matches, nothing is selected, yet
                        ' SelectCatalogItem below is still called.
                        For Each fila As ListViewItem In DetailListView.Items
                            If fila.Tag = _lastSelectedCatalog Then
                                fila.Selected = True
                                Exit For
                            End If
                        Next
                        ' The handler is invoked directly with Nothing as sender and a new
                        ' EventArgs instead of waiting for a selection event. It therefore runs
                        ' after the list is complete and after the remembered item, if found, is
                        ' selected.
                        Call SelectCatalogItem(Nothing, New System.EventArgs)
                    End If
                End If

            End If

            ' Any exception ends the method and is logged; DetailListView keeps the items
            ' added before the failure, and the later resets may not have run.
            Exit Sub

        Catch ex As Exception
            ' Only the log file records the failure; the exception is not shown or rethrown. The
            ' entry holds this method's name as a prefix, then the throwing method's name, then
            ' the full exception text.
            DataLayer.DL_General.escribirFicheroLog("frmCatalogosSimple_PopulateCatalogList: " & ex.TargetSite.Name & " " & ex.ToString)
        End Try

    End Sub

#End Region

#Region " Clases "

    ''' <summary>
    ''' Acabados holds finish data as plain fields. Each constructor sets only the values it
    ''' receives, and all other fields stay Nothing, or 0 for the id, until a property setter runs.
    ''' </summary>
    Public Class Acabados

        Private _reference As String
        Private _label As String
        Private _summary As String
        Private _title As String
        Private _color As String
        Private _material As String
        Private _size As String
        Private _id As Integer
        Private _finishes As ArrayList
        Private _selectedFinishes As SortedList
        Private _extras As ArrayList
        Private _alternatives As ArrayList
        Private _style As String
        Private _position As String
        Private _notes As String
        Private _group As String
        Private _code As String
        Private _category As String

        ''' <summary>
        ''' Leaves every field at its default value, so every list property returns Nothing until
        ''' one is assigned.
        ''' </summary>
        Public Sub New()

        End Sub

        Public Sub New(ByVal p_id As Integer)
            _id = p_id
        End Sub

        ''' <summary>
        ''' The ArrayList and SortedList are stored as references, not copies. Later changes made
        ''' through the caller's variables are visible through Finishes and SelectedFinishes.
        ''' </summary>
        Public Sub New(ByVal p_id As Integer, ByVal p_acabados As ArrayList, ByVal p_acabados_sel As SortedList, _
                       ByVal p_style As String, ByVal p_posicion As String)
            _id = p_id
            _finishes = p_acabados
            _selectedFinishes = p_acabados_sel
            _style = p_style
            _position = p_posicion
        End Sub


        Friend Property Reference() As String
            Get
                Return _reference
            End Get
            Set(ByVal value As String)
                _reference = value
            End Set
        End Property

        Friend Property Label() As String
            Get
                Return _label
            End Get
            Set(ByVal value As String)
                _label = value
            End Set
        End Property

        Friend Property Summary() As String
            Get
                Return _summary
            End Get
            Set(ByVal value As String)
                _summary = value
            End Set
        End Property

        Friend Property Title() As String
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                _title = value
            End Set
        End Property

        Friend Property Notes() As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                _notes = value
            End Set
        End Property

        ''' <summary>
        ''' The parameterless constructor leaves Id at 0; the code stores a price total in it.
        ''' </summary>
        Friend Property Id() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                _id = value
            End Set
        End Property

        Friend Property Finishes() As ArrayList
            Get
                Return _finishes
            End Get
            Set(ByVal value As ArrayList)
                _finishes = value
            End Set
        End Property

        ''' <summary>
        ''' A SortedList keeps its entries ordered by key, so enumerating SelectedFinishes gives key
        ''' order, not insertion order.
        ''' </summary>
        Friend Property SelectedFinishes() As SortedList
            Get
                Return _selectedFinishes
            End Get
            Set(ByVal value As SortedList)
                _selectedFinishes = value
            End Set
        End Property

        Friend Property Extras() As ArrayList
            Get
                Return _extras
            End Get
            Set(ByVal value As ArrayList)
                _extras = value
            End Set
        End Property

        Friend Property Alternatives() As ArrayList
            Get
                Return _alternatives
            End Get
            Set(ByVal value As ArrayList)
                _alternatives = value
            End Set
        End Property

        Friend Property Style() As String
            Get
                Return _style
            End Get
            Set(ByVal value As String)
                _style = value
            End Set
        End Property

        Friend Property Position() As String
            Get
                Return _position
            End Get
            Set(ByVal value As String)
                _position = value
            End Set
        End Property

        Friend Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                _category = value
            End Set
        End Property

        Friend Property Group() As String
            Get
                Return _group
            End Get
            Set(ByVal value As String)
                _group = value
            End Set
        End Property

        Friend Property Code() As String
            Get
                Return _code
            End Get
            Set(ByVal value As String)
                _code = value
            End Set
        End Property

        ''' <summary>
        ''' Inside Acabados the name Color refers to this String property, not to
        ''' System.Drawing.Color, while the form code above still uses the drawing type.
        ''' </summary>
        Friend Property Color() As String
            Get
                Return _color
            End Get
            Set(ByVal value As String)
                _color = value
            End Set
        End Property

        Friend Property Material() As String
            Get
                Return _material
            End Get
            Set(ByVal value As String)
                _material = value
            End Set
        End Property

        Friend Property Size() As String
            Get
                Return _size
            End Get
            Set(ByVal value As String)
                _size = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Entidad receives its core values once in the constructor. Id, SummaryText, Description, Kind
    ''' and Cumulative are read-only afterwards. The list properties start as Nothing and must be
    ''' assigned before items are added to them.
    ''' </summary>
    Public Class Entidad
        Private _id As Integer
        Private _catalog As String
        Private _code As String
        Private _summary As String
        Private _summaryText As String
        Private _description As String
        Private _kind As Integer
        Private _image As Image
        Private _thumbnail As String
        Private _name As String
        Private _fileName As String
        Private _cumulative As Boolean
        Private _group As String
        Private _subgroup As String
        Private _unit As String
        Private _active As Boolean
        Private _note As String

        Private _sections As ArrayList
        Private _rows As ArrayList
        Private _options As ArrayList
        Private _components As ArrayList
        Private _layers As ArrayList
        Private _variants As ArrayList
        Private _categories As ArrayList
        Private _attributes As ArrayList
        Private _links As ArrayList
        Private _details As ArrayList


        Public Sub New(ByVal p_id As Integer, ByVal p_catalogo As String, ByVal p_codigo As String, _
                       ByVal p_resumen As String, ByVal p_descripcion As String, ByVal p_tipo As Integer, _
                       ByVal p_img As Image, ByVal p_nombre_archivo As String, ByVal p_acum_prec_ele_gru As Boolean)
            _id = p_id
            _catalog = p_catalogo
            _code = p_codigo
            _summary = p_resumen
            ' The same p_resumen value goes into both fields. Summary can be changed later through
            ' its setter, while SummaryText keeps the value given to the constructor.
            _summaryText = p_resumen
            _description = p_descripcion
            _kind = p_tipo
            _image = p_img
            _fileName = p_nombre_archivo
            _cumulative = p_acum_prec_ele_gru
        End Sub


#Region "/***************** Propiedades de la Clase *******************/"
        Friend ReadOnly Property Id() As Integer
            Get
                Return _id
            End Get
        End Property

        Friend Property Catalog() As String
            Get
                Return _catalog
            End Get
            Set(ByVal value As String)
                _catalog = value
            End Set
        End Property

        Friend Property Code() As String
            Get
                Return _code
            End Get
            Set(ByVal value As String)
                _code = value
            End Set
        End Property

        Friend Property Summary() As String
            Get
                Return _summary
            End Get
            Set(ByVal value As String)
                _summary = value
            End Set
        End Property

        ''' <summary>
        ''' Stays equal to the constructor's p_resumen even after Summary is reassigned.
        ''' </summary>
        Friend ReadOnly Property SummaryText() As String
            Get
                Return _summaryText
            End Get
        End Property

        Friend ReadOnly Property Description() As String
            Get
                Return _description
            End Get
        End Property

        Friend ReadOnly Property Kind() As Integer
            Get
                Return _kind
            End Get
        End Property

        Friend Property Image() As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
            End Set
        End Property

        Friend Property Thumbnail() As String
            Get
                Return _thumbnail
            End Get
            Set(ByVal value As String)
                _thumbnail = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing until SetName stores a name.
        ''' </summary>
        Friend ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Friend Property FileName() As String
            Get
                Return _fileName
            End Get
            Set(ByVal value As String)
                _fileName = value
            End Set
        End Property

        ''' <summary>
        ''' The Boolean field is returned through a String property, so the implicit conversion
        ''' gives the text True or False rather than a Boolean.
        ''' </summary>
        Friend ReadOnly Property Cumulative() As String
            Get
                Return _cumulative
            End Get
        End Property

        Friend Property Group() As String
            Get
                Return _group
            End Get
            Set(ByVal value As String)
                _group = value
            End Set
        End Property

        Friend Property Subgroup() As String
            Get
                Return _subgroup
            End Get
            Set(ByVal value As String)
                _subgroup = value
            End Set
        End Property

        Friend Property Unit() As String
            Get
                Return _unit
            End Get
            Set(ByVal value As String)
                _unit = value
            End Set
        End Property

        Friend Property Note() As String
            Get
                Return _note
            End Get
            Set(ByVal value As String)
                _note = value
            End Set
        End Property

        ''' <summary>
        ''' No constructor sets this field, so Active is False until the setter is called.
        ''' </summary>
        Friend Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                _active = value
            End Set
        End Property

#End Region

#Region "    /* Propiedades para Consultas */"

        ''' <summary>
        ''' Like every list property below, this one returns Nothing until an ArrayList is assigned,
        ''' and the assigned list is shared rather than copied.
        ''' </summary>
        Friend Property Sections() As ArrayList
            Get
                Return _sections
            End Get
            Set(ByVal value As ArrayList)
                _sections = value
            End Set
        End Property


        Friend Property Rows() As ArrayList
            Get
                Return _rows
            End Get
            Set(ByVal value As ArrayList)
                _rows = value
            End Set
        End Property

        Friend Property Options() As ArrayList
            Get
                Return _options
            End Get
            Set(ByVal value As ArrayList)
                _options = value
            End Set
        End Property


        Friend Property Components() As ArrayList
            Get
                Return _components
            End Get
            Set(ByVal value As ArrayList)
                _components = value
            End Set
        End Property

        Friend Property Layers() As ArrayList
            Get
                Return _layers
            End Get
            Set(ByVal value As ArrayList)
                _layers = value
            End Set
        End Property


        Friend Property Variants() As ArrayList
            Get
                Return _variants
            End Get
            Set(ByVal value As ArrayList)
                _variants = value
            End Set
        End Property

        Friend Property Categories() As ArrayList
            Get
                Return _categories
            End Get
            Set(ByVal value As ArrayList)
                _categories = value
            End Set
        End Property


        Friend Property Attributes() As ArrayList
            Get
                Return _attributes
            End Get
            Set(ByVal value As ArrayList)
                _attributes = value
            End Set
        End Property


        Friend Property Links() As ArrayList
            Get
                Return _links
            End Get
            Set(ByVal value As ArrayList)
                _links = value
            End Set
        End Property


        Friend Property Details() As ArrayList
            Get
                Return _details
            End Get
            Set(ByVal value As ArrayList)
                _details = value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Private to frmCatalogosSimple, so only the form's own code can create it. It stores a code,
    ''' names and a description, plus a shared reference to an Acabados.
    ''' </summary>
    Private Class CatalogItem
        Private _code As String
        Private _name As String
        Private _displayName As String
        Private _description As String
        Private _finishes As Acabados
        Private _index As Integer
        Private _label As String
        Private _detail As String
        Private _note As String
        ''' <summary>
        ''' Stock and Price can be set but have no getter, so these fields are readable only inside
        ''' this class; both start at 0.
        ''' </summary>
        Private _stock As Double = 0
        Private _price As Double = 0

        ''' <summary>
        ''' p_tipo is passed ByRef but only read, so the caller's variable is never changed by this
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal p_num_am As String, ByVal p_factor As String, _
                       ByVal p_clave As String, ByVal p_acabado As Acabados, _
                       ByRef p_tipo As Integer)
            _code = p_num_am
            _name = p_factor
            ' Name and DisplayName both start as p_factor.
            _displayName = p_factor
            _description = p_clave
            _finishes = p_acabado
            ' Index keeps the value of p_tipo at construction time and has no setter.
            _index = p_tipo
        End Sub

        Friend ReadOnly Property Code() As String
            Get
                Return _code
            End Get
        End Property

        Friend Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Friend Property DisplayName() As String
            Get
                Return _displayName
            End Get
            Set(ByVal value As String)
                _displayName = value
            End Set
        End Property

        Friend Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property

        Friend ReadOnly Property Finishes() As Acabados
            Get
                Return _finishes
            End Get
        End Property

        Friend ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property

        Friend Property Label() As String
            Get
                Return _label
            End Get
            Set(ByVal value As String)
                _label = value
            End Set
        End Property

        Friend Property Detail() As String
            Get
                Return _detail
            End Get
            Set(ByVal value As String)
                _detail = value
            End Set
        End Property

        Friend Property Note() As String
            Get
                Return _note
            End Get
            Set(ByVal value As String)
                _note = value
            End Set
        End Property

        Friend WriteOnly Property Stock() As Double
            Set(ByVal value As Double)
                _stock = value
            End Set
        End Property

        ''' <summary>
        ''' The value is converted to Integer before being stored in the Double field. When a
        ''' fractional value reaches this setter, VB rounds half to even: 12.5 stores 12 and 13.5
        ''' stores 14.
        ''' </summary>
        Friend WriteOnly Property Price() As Integer
            Set(ByVal value As Integer)
                _price = value
            End Set
        End Property

    End Class

#End Region

End Class

End Namespace
