Option Strict Off
Option Explicit On

Namespace nspaceLannerix
'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedDataSetSchema"),  _
 Global.System.Xml.Serialization.XmlRootAttribute("dsListadoPedidos"),  _
 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.DataSet")>  _
Partial Public Class dsListadoPedidos
    Inherits Global.System.Data.DataSet
    
    Private lineasDetalleTable As lineas_detalle_pedido_fabricaDataTable
    
    Private _comercialesTable As comercialesDataTable
    
    Private _empresaTable As empresaDataTable
    
    Private _localidadesTable As localidadesDataTable
    
    Private _provinciasTable As provinciasDataTable
    
    Private _fabricantesTable As fabricantesDataTable
    
    Private _pedidosFabricaTable As pedidos_fabricaDataTable
    
    Private _archivosPresupuestoTable As archivos_presupuestoDataTable
    
    Private _pedidosLineasRelation As Global.System.Data.DataRelation
    
    Private comercialPedidosRelation As Global.System.Data.DataRelation
    
    Private presupuestoArchivosRelation As Global.System.Data.DataRelation
    
    Private _schemaMode As Global.System.Data.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Sub New()
        MyBase.New
        Me.BeginInit
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler MyBase.Tables.CollectionChanged, schemaChangedHandler
        AddHandler MyBase.Relations.CollectionChanged, schemaChangedHandler
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property lineas_detalle_pedido_fabrica() As lineas_detalle_pedido_fabricaDataTable
        Get
            Return Me.lineasDetalleTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property comerciales() As comercialesDataTable
        Get
            Return Me._comercialesTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property empresa() As empresaDataTable
        Get
            Return Me._empresaTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property localidades() As localidadesDataTable
        Get
            Return Me._localidadesTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property provincias() As provinciasDataTable
        Get
            Return Me._provinciasTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property fabricantes() As fabricantesDataTable
        Get
            Return Me._fabricantesTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property pedidos_fabrica() As pedidos_fabricaDataTable
        Get
            Return Me._pedidosFabricaTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property archivos_presupuesto() As archivos_presupuestoDataTable
        Get
            Return Me._archivosPresupuestoTable
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.BrowsableAttribute(true),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Visible)>  _
    Public Overrides Property SchemaSerializationMode() As Global.System.Data.SchemaSerializationMode
        Get
            Return Me._schemaMode
        End Get
        Set
            Me._schemaMode = value
        End Set
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Tables() As Global.System.Data.DataTableCollection
        Get
            Return MyBase.Tables
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)>  _
    Public Shadows ReadOnly Property Relations() As Global.System.Data.DataRelationCollection
        Get
            Return MyBase.Relations
        End Get
    End Property
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit
        Me.InitClass
        Me.EndInit
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsListadoPedidos = CType(MyBase.Clone,dsListadoPedidos)
        cln.InitVars
        cln.SchemaSerializationMode = Me.SchemaSerializationMode
        Return cln
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        If (Me.DetermineSchemaSerializationMode(reader) = Global.System.Data.SchemaSerializationMode.IncludeSchema) Then
            Me.Reset
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXml(reader)
            If (Not (ds.Tables("lineas_detalle_pedido_fabrica")) Is Nothing) Then
                MyBase.Tables.Add(New lineas_detalle_pedido_fabricaDataTable(ds.Tables("lineas_detalle_pedido_fabrica")))
            End If
            If (Not (ds.Tables("comerciales")) Is Nothing) Then
                MyBase.Tables.Add(New comercialesDataTable(ds.Tables("comerciales")))
            End If
            If (Not (ds.Tables("empresa")) Is Nothing) Then
                MyBase.Tables.Add(New empresaDataTable(ds.Tables("empresa")))
            End If
            If (Not (ds.Tables("localidades")) Is Nothing) Then
                MyBase.Tables.Add(New localidadesDataTable(ds.Tables("localidades")))
            End If
            If (Not (ds.Tables("provincias")) Is Nothing) Then
                MyBase.Tables.Add(New provinciasDataTable(ds.Tables("provincias")))
            End If
            If (Not (ds.Tables("fabricantes")) Is Nothing) Then
                MyBase.Tables.Add(New fabricantesDataTable(ds.Tables("fabricantes")))
            End If
            If (Not (ds.Tables("pedidos_fabrica")) Is Nothing) Then
                MyBase.Tables.Add(New pedidos_fabricaDataTable(ds.Tables("pedidos_fabrica")))
            End If
            If (Not (ds.Tables("archivos_presupuesto")) Is Nothing) Then
                MyBase.Tables.Add(New archivos_presupuestoDataTable(ds.Tables("archivos_presupuesto")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.ReadXml(reader)
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars()
        Me.InitVars(True)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.lineasDetalleTable = CType(MyBase.Tables("lineas_detalle_pedido_fabrica"),lineas_detalle_pedido_fabricaDataTable)
        If (initTable = true) Then
            If (Not (Me.lineasDetalleTable) Is Nothing) Then
                Me.lineasDetalleTable.InitVars
            End If
        End If
        Me._comercialesTable = CType(MyBase.Tables("comerciales"),comercialesDataTable)
        If (initTable = true) Then
            If (Not (Me._comercialesTable) Is Nothing) Then
                Me._comercialesTable.InitVars
            End If
        End If
        Me._empresaTable = CType(MyBase.Tables("empresa"),empresaDataTable)
        If (initTable = true) Then
            If (Not (Me._empresaTable) Is Nothing) Then
                Me._empresaTable.InitVars
            End If
        End If
        Me._localidadesTable = CType(MyBase.Tables("localidades"),localidadesDataTable)
        If (initTable = true) Then
            If (Not (Me._localidadesTable) Is Nothing) Then
                Me._localidadesTable.InitVars
            End If
        End If
        Me._provinciasTable = CType(MyBase.Tables("provincias"),provinciasDataTable)
        If (initTable = true) Then
            If (Not (Me._provinciasTable) Is Nothing) Then
                Me._provinciasTable.InitVars
            End If
        End If
        Me._fabricantesTable = CType(MyBase.Tables("fabricantes"),fabricantesDataTable)
        If (initTable = true) Then
            If (Not (Me._fabricantesTable) Is Nothing) Then
                Me._fabricantesTable.InitVars
            End If
        End If
        Me._pedidosFabricaTable = CType(MyBase.Tables("pedidos_fabrica"),pedidos_fabricaDataTable)
        If (initTable = true) Then
            If (Not (Me._pedidosFabricaTable) Is Nothing) Then
                Me._pedidosFabricaTable.InitVars
            End If
        End If
        Me._archivosPresupuestoTable = CType(MyBase.Tables("archivos_presupuesto"),archivos_presupuestoDataTable)
        If (initTable = true) Then
            If (Not (Me._archivosPresupuestoTable) Is Nothing) Then
                Me._archivosPresupuestoTable.InitVars
            End If
        End If
        Me._pedidosLineasRelation = Me.Relations("FK_lineas_detalle_pedido_fabrica_pedidos_fabrica")
        Me.comercialPedidosRelation = Me.Relations("FK_pedidos_fabrica_comerciales")
        Me.presupuestoArchivosRelation = Me.Relations("FK_pedidos_fabrica_archivos_presupuesto")
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = "dsListadoPedidos"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsListadoPedidos.xsd"
        Me.Locale = New Global.System.Globalization.CultureInfo("es-ES")
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.lineasDetalleTable = New lineas_detalle_pedido_fabricaDataTable()
        MyBase.Tables.Add(Me.lineasDetalleTable)
        Me._comercialesTable = New comercialesDataTable()
        MyBase.Tables.Add(Me._comercialesTable)
        Me._empresaTable = New empresaDataTable()
        MyBase.Tables.Add(Me._empresaTable)
        Me._localidadesTable = New localidadesDataTable()
        MyBase.Tables.Add(Me._localidadesTable)
        Me._provinciasTable = New provinciasDataTable()
        MyBase.Tables.Add(Me._provinciasTable)
        Me._fabricantesTable = New fabricantesDataTable()
        MyBase.Tables.Add(Me._fabricantesTable)
        Me._pedidosFabricaTable = New pedidos_fabricaDataTable()
        MyBase.Tables.Add(Me._pedidosFabricaTable)
        Me._archivosPresupuestoTable = New archivos_presupuestoDataTable()
        MyBase.Tables.Add(Me._archivosPresupuestoTable)
        Dim fkc As Global.System.Data.ForeignKeyConstraint
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_lineas_detalle_pedido_fabrica_pedidos_fabrica", New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.idColumn}, New Global.System.Data.DataColumn() {Me.lineasDetalleTable.id_pedidoColumn})
        Me.lineasDetalleTable.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_pedidos_fabrica_comerciales", New Global.System.Data.DataColumn() {Me._comercialesTable.idColumn}, New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.id_comercialColumn})
        Me._pedidosFabricaTable.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        fkc = New Global.System.Data.ForeignKeyConstraint("FK_pedidos_fabrica_archivos_presupuesto", New Global.System.Data.DataColumn() {Me._archivosPresupuestoTable.id_presupuestoColumn}, New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.id_presupuestoColumn})
        Me._pedidosFabricaTable.Constraints.Add(fkc)
        fkc.AcceptRejectRule = Global.System.Data.AcceptRejectRule.None
        fkc.DeleteRule = Global.System.Data.Rule.Cascade
        fkc.UpdateRule = Global.System.Data.Rule.Cascade
        Me._pedidosLineasRelation = New Global.System.Data.DataRelation("FK_lineas_detalle_pedido_fabrica_pedidos_fabrica", New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.idColumn}, New Global.System.Data.DataColumn() {Me.lineasDetalleTable.id_pedidoColumn}, false)
        Me.Relations.Add(Me._pedidosLineasRelation)
        Me.comercialPedidosRelation = New Global.System.Data.DataRelation("FK_pedidos_fabrica_comerciales", New Global.System.Data.DataColumn() {Me._comercialesTable.idColumn}, New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.id_comercialColumn}, false)
        Me.Relations.Add(Me.comercialPedidosRelation)
        Me.presupuestoArchivosRelation = New Global.System.Data.DataRelation("FK_pedidos_fabrica_archivos_presupuesto", New Global.System.Data.DataColumn() {Me._archivosPresupuestoTable.id_presupuestoColumn}, New Global.System.Data.DataColumn() {Me._pedidosFabricaTable.id_presupuestoColumn}, false)
        Me.Relations.Add(Me.presupuestoArchivosRelation)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializelineas_detalle_pedido_fabrica() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializecomerciales() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeempresa() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializelocalidades() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeprovincias() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializefabricantes() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializepedidos_fabrica() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializearchivos_presupuesto() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CollectionChangeEventArgs)
        If (e.Action = Global.System.ComponentModel.CollectionChangeAction.Remove) Then
            Me.InitVars
        End If
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Public Shared Function GetTypedDataSetSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
        Dim ds As dsListadoPedidos = New dsListadoPedidos()
        Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
        Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
        Dim any As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
        any.Namespace = ds.Namespace
        sequence.Items.Add(any)
        type.Particle = sequence
        Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
        If xs.Contains(dsSchema.TargetNamespace) Then
            Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
            Try 
                Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                dsSchema.Write(s1)
                Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                Do While schemas.MoveNext
                    schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                    s2.SetLength(0)
                    schema.Write(s2)
                    If (s1.Length = s2.Length) Then
                        s1.Position = 0
                        s2.Position = 0
                        
                        Do While ((s1.Position <> s1.Length)  _
                                    AndAlso (s1.ReadByte = s2.ReadByte))
                            
                            
                        Loop
                        If (s1.Position = s1.Length) Then
                            Return type
                        End If
                    End If
                    
                Loop
            Finally
                If (Not (s1) Is Nothing) Then
                    s1.Close
                End If
                If (Not (s2) Is Nothing) Then
                    s2.Close
                End If
            End Try
        End If
        xs.Add(dsSchema)
        Return type
    End Function
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    <Global.System.Serializable(),  _
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>  _
    Partial Public Class archivos_presupuestoDataTable
        Inherits Global.System.Data.TypedTableBase(Of archivos_presupuestoRow)
        
        Private columnId As Global.System.Data.DataColumn
        
        Private columnPresupuestoId As Global.System.Data.DataColumn
        
        Private columnFileName As Global.System.Data.DataColumn
        
        Private columnFile As Global.System.Data.DataColumn
        
        Private columnFileText As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = "archivos_presupuesto"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowChanged As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowChanging As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowDeleted As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowDeleting As archivos_presupuestoRowChangeEventHandler
        
    End Class
    
End Class
End Namespace
