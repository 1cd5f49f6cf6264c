Namespace nspaceLannerix
Partial Public Class dsListadoPresupuestos
    Inherits Global.System.Data.DataSet
    
    Partial Public Class lineas_detalleDataTable
        Inherits Global.System.Data.TypedTableBase(Of lineas_detalleRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property refDBFColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn01
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property resColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn02
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property desColumn() As Global.System.Data.DataColumn
            Get
                Return Me.desField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property obsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn04
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property altoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.altoField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property largoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn06
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property fondoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn07
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property origaltoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn08
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property origlargoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn09
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property origfondoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn10
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cantidadColumn() As Global.System.Data.DataColumn
            Get
                Return Me.cantidadField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property id_presupuestoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn12
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property id_padreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn13
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property aca_priColumn() As Global.System.Data.DataColumn
            Get
                Return Me.acaPriField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property aca_aspColumn() As Global.System.Data.DataColumn
            Get
                Return Me.acaAspField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property aca_combColumn() As Global.System.Data.DataColumn
            Get
                Return Me.acaCombField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property decoentityColumn() As Global.System.Data.DataColumn
            Get
                Return Me.decoEntityField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property tipoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn18
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property especialColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn19
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property styleColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn20
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property precioColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn21
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property dtoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn22
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property importeColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn23
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property importe_netoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn24
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property medicionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn25
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property sim_xColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn26
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property sim_zColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn27
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property imagenColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn28
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property acabadosColumn() As Global.System.Data.DataColumn
            Get
                Return Me.acabadosField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property nombre_catalogoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn30
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property texto_listadoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.detailColumn31
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As lineas_detalleRow
            Get
                Return CType(Me.Rows(index),lineas_detalleRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event lineas_detalleRowChanging As lineas_detalleRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event lineas_detalleRowChanged As lineas_detalleRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event lineas_detalleRowDeleting As lineas_detalleRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event lineas_detalleRowDeleted As lineas_detalleRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub Addlineas_detalleRow(ByVal row As lineas_detalleRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function Addlineas_detalleRow( _
                    ByVal id As Integer,  _
                    ByVal icono As String,  _
                    ByVal catalogo As String,  _
                    ByVal ref As String,  _
                    ByVal refDBF As String,  _
                    ByVal res As String,  _
                    ByVal des As String,  _
                    ByVal obs As String,  _
                    ByVal alto As Decimal,  _
                    ByVal largo As Decimal,  _
                    ByVal fondo As Decimal,  _
                    ByVal origalto As Decimal,  _
                    ByVal origlargo As Decimal,  _
                    ByVal origfondo As Decimal,  _
                    ByVal cantidad As Integer,  _
                    ByVal parentpresupuestosRowBypresupuestoslineas_detalle As presupuestosRow,  _
                    ByVal id_padre As Integer,  _
                    ByVal aca_pri As Integer,  _
                    ByVal aca_asp As Integer,  _
                    ByVal aca_comb As Integer,  _
                    ByVal decoentity As Integer,  _
                    ByVal tipo As Integer,  _
                    ByVal especial As Boolean,  _
                    ByVal style As String,  _
                    ByVal precio As Decimal,  _
                    ByVal dto As Decimal,  _
                    ByVal importe As Decimal,  _
                    ByVal importe_neto As Decimal,  _
                    ByVal medicion As String,  _
                    ByVal sim_x As Integer,  _
                    ByVal sim_z As Integer,  _
                    ByVal imagen() As Byte,  _
                    ByVal acabados As String,  _
                    ByVal nombre_catalogo As String,  _
                    ByVal texto_listado As String) As lineas_detalleRow
            Dim rowlineas_detalleRow As lineas_detalleRow = CType(Me.NewRow,lineas_detalleRow)
            Dim columnValuesArray() As Object = New Object() {id, icono, catalogo, ref, refDBF, res, des, obs, alto, largo, fondo, origalto, origlargo, origfondo, cantidad, Nothing, id_padre, aca_pri, aca_asp, aca_comb, decoentity, tipo, especial, style, precio, dto, importe, importe_neto, medicion, sim_x, sim_z, imagen, acabados, nombre_catalogo, texto_listado}
            If (Not (parentpresupuestosRowBypresupuestoslineas_detalle) Is Nothing) Then
                columnValuesArray(15) = parentpresupuestosRowBypresupuestoslineas_detalle(0)
            End If
            rowlineas_detalleRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowlineas_detalleRow)
            Return rowlineas_detalleRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByid(ByVal id As Integer) As lineas_detalleRow
            Return CType(Me.Rows.Find(New Object() {id}),lineas_detalleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As lineas_detalleDataTable = CType(MyBase.Clone,lineas_detalleDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New lineas_detalleDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.firstColumn = MyBase.Columns("id")
            Me.iconoBackingColumn = MyBase.Columns("icono")
            Me.catalogoBackingColumn = MyBase.Columns("catalogo")
            Me.refBackingColumn = MyBase.Columns("ref")
            Me.detailColumn01 = MyBase.Columns("refDBF")
            Me.detailColumn02 = MyBase.Columns("res")
            Me.desField = MyBase.Columns("des")
            Me.detailColumn04 = MyBase.Columns("obs")
            Me.altoField = MyBase.Columns("alto")
            Me.detailColumn06 = MyBase.Columns("largo")
            Me.detailColumn07 = MyBase.Columns("fondo")
            Me.detailColumn08 = MyBase.Columns("origalto")
            Me.detailColumn09 = MyBase.Columns("origlargo")
            Me.detailColumn10 = MyBase.Columns("origfondo")
            Me.cantidadField = MyBase.Columns("cantidad")
            Me.detailColumn12 = MyBase.Columns("id_presupuesto")
            Me.detailColumn13 = MyBase.Columns("id_padre")
            Me.acaPriField = MyBase.Columns("aca_pri")
            Me.acaAspField = MyBase.Columns("aca_asp")
            Me.acaCombField = MyBase.Columns("aca_comb")
            Me.decoEntityField = MyBase.Columns("decoentity")
            Me.detailColumn18 = MyBase.Columns("tipo")
            Me.detailColumn19 = MyBase.Columns("especial")
            Me.detailColumn20 = MyBase.Columns("style")
            Me.detailColumn21 = MyBase.Columns("precio")
            Me.detailColumn22 = MyBase.Columns("dto")
            Me.detailColumn23 = MyBase.Columns("importe")
            Me.detailColumn24 = MyBase.Columns("importe_neto")
            Me.detailColumn25 = MyBase.Columns("medicion")
            Me.detailColumn26 = MyBase.Columns("sim_x")
            Me.detailColumn27 = MyBase.Columns("sim_z")
            Me.detailColumn28 = MyBase.Columns("imagen")
            Me.acabadosField = MyBase.Columns("acabados")
            Me.detailColumn30 = MyBase.Columns("nombre_catalogo")
            Me.detailColumn31 = MyBase.Columns("texto_listado")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.firstColumn = New Global.System.Data.DataColumn("id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.firstColumn)
            Me.iconoBackingColumn = New Global.System.Data.DataColumn("icono", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.iconoBackingColumn)
            Me.catalogoBackingColumn = New Global.System.Data.DataColumn("catalogo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.catalogoBackingColumn)
            Me.refBackingColumn = New Global.System.Data.DataColumn("ref", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.refBackingColumn)
            Me.detailColumn01 = New Global.System.Data.DataColumn("refDBF", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn01)
            Me.detailColumn02 = New Global.System.Data.DataColumn("res", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn02)
            Me.desField = New Global.System.Data.DataColumn("des", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.desField)
            Me.detailColumn04 = New Global.System.Data.DataColumn("obs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn04)
            Me.altoField = New Global.System.Data.DataColumn("alto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.altoField)
            Me.detailColumn06 = New Global.System.Data.DataColumn("largo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn06)
            Me.detailColumn07 = New Global.System.Data.DataColumn("fondo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn07)
            Me.detailColumn08 = New Global.System.Data.DataColumn("origalto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn08)
            Me.detailColumn09 = New Global.System.Data.DataColumn("origlargo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn09)
            Me.detailColumn10 = New Global.System.Data.DataColumn("origfondo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn10)
            Me.cantidadField = New Global.System.Data.DataColumn("cantidad", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.cantidadField)
            Me.detailColumn12 = New Global.System.Data.DataColumn("id_presupuesto", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn12)
            Me.detailColumn13 = New Global.System.Data.DataColumn("id_padre", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn13)
            Me.acaPriField = New Global.System.Data.DataColumn("aca_pri", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.acaPriField)
            Me.acaAspField = New Global.System.Data.DataColumn("aca_asp", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.acaAspField)
            Me.acaCombField = New Global.System.Data.DataColumn("aca_comb", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.acaCombField)
            Me.decoEntityField = New Global.System.Data.DataColumn("decoentity", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.decoEntityField)
            Me.detailColumn18 = New Global.System.Data.DataColumn("tipo", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn18)
            Me.detailColumn19 = New Global.System.Data.DataColumn("especial", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn19)
            Me.detailColumn20 = New Global.System.Data.DataColumn("style", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn20)
            Me.detailColumn21 = New Global.System.Data.DataColumn("precio", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn21)
            Me.detailColumn22 = New Global.System.Data.DataColumn("dto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn22)
            Me.detailColumn23 = New Global.System.Data.DataColumn("importe", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn23)
            Me.detailColumn24 = New Global.System.Data.DataColumn("importe_neto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn24)
            Me.detailColumn25 = New Global.System.Data.DataColumn("medicion", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn25)
            Me.detailColumn26 = New Global.System.Data.DataColumn("sim_x", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn26)
            Me.detailColumn27 = New Global.System.Data.DataColumn("sim_z", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn27)
            Me.detailColumn28 = New Global.System.Data.DataColumn("imagen", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn28)
            Me.acabadosField = New Global.System.Data.DataColumn("acabados", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.acabadosField)
            Me.detailColumn30 = New Global.System.Data.DataColumn("nombre_catalogo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn30)
            Me.detailColumn31 = New Global.System.Data.DataColumn("texto_listado", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.detailColumn31)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.firstColumn}, true))
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint2", New Global.System.Data.DataColumn() {Me.detailColumn12}, false))
            Me.firstColumn.AllowDBNull = false
            Me.firstColumn.Unique = true
            Me.detailColumn12.AllowDBNull = false
            Me.detailColumn12.Unique = false
            Me.Namespace = "http://www.tempuri.org/dsListadoPresupuestos.xsd"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function Newlineas_detalleRow() As lineas_detalleRow
            Return CType(Me.NewRow,lineas_detalleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New lineas_detalleRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(lineas_detalleRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent lineas_detalleRowChanged(Me, New lineas_detalleRowChangeEvent(CType(e.Row,lineas_detalleRow), e.Action))
        End Sub
        
    End Class
    
End Class
End Namespace
