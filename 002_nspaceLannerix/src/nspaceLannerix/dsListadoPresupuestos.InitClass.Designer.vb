Namespace nspaceLannerix
Partial Public Class dsListadoPresupuestos
    Inherits Global.System.Data.DataSet
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Friend Overloads Sub InitVars(ByVal initTable As Boolean)
        Me.comercialesTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.LabelTexts.Ⴍ(741581056)),comercialesDataTable)
        If (initTable = true) Then
            If (Not (Me.comercialesTable) Is Nothing) Then
                Me.comercialesTable.InitVars
            End If
        End If
        Me._presupuestosTable = CType(MyBase.Tables(Global.nspaceLannerix.AppStrings.SqlTexts.Ⴍ(741581678)),presupuestosDataTable)
        If (initTable = true) Then
            If (Not (Me._presupuestosTable) Is Nothing) Then
                Me._presupuestosTable.InitVars
            End If
        End If
        Me._lineasDetalleTable = CType(MyBase.Tables(Global.nspaceLannerix.AppStrings.ConfigTexts.Ⴍ(741581178)),lineas_detalleDataTable)
        If (initTable = true) Then
            If (Not (Me._lineasDetalleTable) Is Nothing) Then
                Me._lineasDetalleTable.InitVars
            End If
        End If
        Me._archivosPresupuestoTable = CType(MyBase.Tables(Global.nspaceLannerix.AppStrings.MiscTexts.cbq(741581664)),archivos_presupuestoDataTable)
        If (initTable = true) Then
            If (Not (Me._archivosPresupuestoTable) Is Nothing) Then
                Me._archivosPresupuestoTable.InitVars
            End If
        End If
        Me._empresaTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.QueryTexts.Ⴍ(741581579)),empresaDataTable)
        If (initTable = true) Then
            If (Not (Me._empresaTable) Is Nothing) Then
                Me._empresaTable.InitVars
            End If
        End If
        Me._provinciasTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.TitleTexts.Ⴍ(741581657)),provinciasDataTable)
        If (initTable = true) Then
            If (Not (Me._provinciasTable) Is Nothing) Then
                Me._provinciasTable.InitVars
            End If
        End If
        Me._localidadesTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581691)),localidadesDataTable)
        If (initTable = true) Then
            If (Not (Me._localidadesTable) Is Nothing) Then
                Me._localidadesTable.InitVars
            End If
        End If
        Me._clientesTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.MessageTexts.Ⴍ(741581062)),clientesDataTable)
        If (initTable = true) Then
            If (Not (Me._clientesTable) Is Nothing) Then
                Me._clientesTable.InitVars
            End If
        End If
        Me._fabricantesTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.PromptTexts.Ⴍ(741581580)),fabricantesDataTable)
        If (initTable = true) Then
            If (Not (Me._fabricantesTable) Is Nothing) Then
                Me._fabricantesTable.InitVars
            End If
        End If
        Me._catalogosTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.CaptionTexts.Ⴍ(741580941)),catalogosDataTable)
        If (initTable = true) Then
            If (Not (Me._catalogosTable) Is Nothing) Then
                Me._catalogosTable.InitVars
            End If
        End If
        Me._lineasDetalleAcabadosTable = CType(MyBase.Tables(Global.nspaceLannerix.AppGlobals.LabelTexts.Ⴍ(741581693)),lineas_detalle_acabadosDataTable)
        If (initTable = true) Then
            If (Not (Me._lineasDetalleAcabadosTable) Is Nothing) Then
                Me._lineasDetalleAcabadosTable.InitVars
            End If
        End If
        Me._datosTable = CType(MyBase.Tables(Global.nspaceLannerix.AppStrings.SqlTexts.Ⴍ(741581677)),DatosDataTable)
        If (initTable = true) Then
            If (Not (Me._datosTable) Is Nothing) Then
                Me._datosTable.InitVars
            End If
        End If
        Me._budgetLinesRelation = Me.Relations(Global.nspaceLannerix.AppStrings.ConfigTexts.Ⴍ(741581687))
        Me.commercialBudgetsRelation = Me.Relations(Global.nspaceLannerix.AppGlobals.LabelTexts.Ⴍ(741581690))
        Me.comercialPresupuestosRelation = Me.Relations(Global.nspaceLannerix.AppGlobals.PromptTexts.Ⴍ(741581581))
        Me.clientBudgetsRelation = Me.Relations(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581610))
        Me.clientePresupuestosRelation = Me.Relations(Global.nspaceLannerix.AppGlobals.QueryTexts.Ⴍ(741581576))
        Me.budgetFilesRelation = Me.Relations(Global.nspaceLannerix.AppStrings.ConfigTexts.Ⴍ(741581684))
        Me.companyDataRelation = Me.Relations(Global.nspaceLannerix.AppGlobals.LabelTexts.Ⴍ(741581691))
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Sub InitClass()
        Me.DataSetName = Global.nspaceLannerix.AppGlobals.TitleTexts.Ⴍ(741581671)
        Me.Prefix = Global.nspaceLannerix.AppGlobals.QueryTexts.Ⴍ(741581135)
        Me.Namespace = Global.nspaceLannerix.AppStrings.MiscTexts.cbq(741581695)
        Me.Locale = New Global.System.Globalization.CultureInfo(Global.nspaceLannerix.AppStrings.ConfigTexts.Ⴍ(741581685))
        Me.EnforceConstraints = true
        Me.SchemaSerializationMode = Global.System.Data.SchemaSerializationMode.IncludeSchema
        Me.comercialesTable = New comercialesDataTable()
        MyBase.Tables.Add(Me.comercialesTable)
        Me._presupuestosTable = New presupuestosDataTable()
        MyBase.Tables.Add(Me._presupuestosTable)
        Me._lineasDetalleTable = New lineas_detalleDataTable()
        MyBase.Tables.Add(Me._lineasDetalleTable)
        Me._archivosPresupuestoTable = New archivos_presupuestoDataTable()
        MyBase.Tables.Add(Me._archivosPresupuestoTable)
        Me._empresaTable = New empresaDataTable()
        MyBase.Tables.Add(Me._empresaTable)
        Me._provinciasTable = New provinciasDataTable()
        MyBase.Tables.Add(Me._provinciasTable)
        Me._localidadesTable = New localidadesDataTable()
        MyBase.Tables.Add(Me._localidadesTable)
        Me._clientesTable = New clientesDataTable()
        MyBase.Tables.Add(Me._clientesTable)
        Me._fabricantesTable = New fabricantesDataTable()
        MyBase.Tables.Add(Me._fabricantesTable)
        Me._catalogosTable = New catalogosDataTable()
        MyBase.Tables.Add(Me._catalogosTable)
        Me._lineasDetalleAcabadosTable = New lineas_detalle_acabadosDataTable()
        MyBase.Tables.Add(Me._lineasDetalleAcabadosTable)
        Me._datosTable = New DatosDataTable()
        MyBase.Tables.Add(Me._datosTable)
        Me._budgetLinesRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581611), New Global.System.Data.DataColumn() {Me._presupuestosTable.idColumn}, New Global.System.Data.DataColumn() {Me._lineasDetalleTable.id_presupuestoColumn}, false)
        Me._budgetLinesRelation.Nested = true
        Me.Relations.Add(Me._budgetLinesRelation)
        Me.commercialBudgetsRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581608), New Global.System.Data.DataColumn() {Me._presupuestosTable.idColumn}, New Global.System.Data.DataColumn() {Me._archivosPresupuestoTable.id_presupuestoColumn}, false)
        Me.commercialBudgetsRelation.Nested = true
        Me.Relations.Add(Me.commercialBudgetsRelation)
        Me.comercialPresupuestosRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581609), New Global.System.Data.DataColumn() {Me.comercialesTable.idColumn}, New Global.System.Data.DataColumn() {Me._presupuestosTable.id_comercialColumn}, false)
        Me.comercialPresupuestosRelation.Nested = true
        Me.Relations.Add(Me.comercialPresupuestosRelation)
        Me.clientBudgetsRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581610), New Global.System.Data.DataColumn() {Me._localidadesTable.idColumn}, New Global.System.Data.DataColumn() {Me._clientesTable.dirlocColumn}, false)
        Me.clientBudgetsRelation.Nested = true
        Me.Relations.Add(Me.clientBudgetsRelation)
        Me.clientePresupuestosRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.ErrorTexts.Ⴍ(741581606), New Global.System.Data.DataColumn() {Me._clientesTable.idColumn}, New Global.System.Data.DataColumn() {Me._presupuestosTable.id_clienteColumn}, false)
        Me.Relations.Add(Me.clientePresupuestosRelation)
        Me.budgetFilesRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.PromptTexts.Ⴍ(741581578), New Global.System.Data.DataColumn() {Me._provinciasTable.idColumn}, New Global.System.Data.DataColumn() {Me._clientesTable.dirproColumn}, false)
        Me.Relations.Add(Me.budgetFilesRelation)
        Me.companyDataRelation = New Global.System.Data.DataRelation(Global.nspaceLannerix.AppGlobals.LabelTexts.Ⴍ(741581691), New Global.System.Data.DataColumn() {Me._fabricantesTable.idColumn}, New Global.System.Data.DataColumn() {Me._catalogosTable.id_fabricanteColumn}, false)
        Me.Relations.Add(Me.companyDataRelation)
    End Sub
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializecomerciales() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializepresupuestos() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializelineas_detalle() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializearchivos_presupuesto() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeempresa() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeprovincias() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializelocalidades() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeclientes() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializefabricantes() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializecatalogos() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializelineas_detalle_acabados() As Boolean
        Return false
    End Function
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
    Private Function ShouldSerializeDatos() As Boolean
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
        Dim ds As dsListadoPresupuestos = New dsListadoPresupuestos()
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
        
        Private idColumnField As Global.System.Data.DataColumn
        
        Private idPresupuestoColumnField As Global.System.Data.DataColumn
        
        Private nombreArchivoColumnField As Global.System.Data.DataColumn
        
        Private archivoColumnField As Global.System.Data.DataColumn
        
        Private textoArchivoPntColumnField As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.TableName = Global.nspaceLannerix.AppStrings.ConfigTexts.Ⴍ(741581657)
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property idColumn() As Global.System.Data.DataColumn
            Get
                Return Me.idColumnField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property id_presupuestoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.idPresupuestoColumnField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property nombre_archivoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.nombreArchivoColumnField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property archivoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.archivoColumnField
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property texto_archivo_pntColumn() As Global.System.Data.DataColumn
            Get
                Return Me.textoArchivoPntColumnField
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
        Public Default ReadOnly Property Item(ByVal index As Integer) As archivos_presupuestoRow
            Get
                Return CType(Me.Rows(index),archivos_presupuestoRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowChanging As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowChanged As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowDeleting As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event archivos_presupuestoRowDeleted As archivos_presupuestoRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub Addarchivos_presupuestoRow(ByVal row As archivos_presupuestoRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function Addarchivos_presupuestoRow(ByVal parentpresupuestosRowBypresupuestosarchivos_presupuesto As presupuestosRow, ByVal nombre_archivo As String, ByVal archivo() As Byte, ByVal texto_archivo_pnt As String) As archivos_presupuestoRow
            Dim rowarchivos_presupuestoRow As archivos_presupuestoRow = CType(Me.NewRow,archivos_presupuestoRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, Nothing, nombre_archivo, archivo, texto_archivo_pnt}
            If (Not (parentpresupuestosRowBypresupuestosarchivos_presupuesto) Is Nothing) Then
                columnValuesArray(1) = parentpresupuestosRowBypresupuestosarchivos_presupuesto(0)
            End If
            rowarchivos_presupuestoRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowarchivos_presupuestoRow)
            Return rowarchivos_presupuestoRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByid(ByVal id As Integer) As archivos_presupuestoRow
            Return CType(Me.Rows.Find(New Object() {id}),archivos_presupuestoRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As archivos_presupuestoDataTable = CType(MyBase.Clone,archivos_presupuestoDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New archivos_presupuestoDataTable()
        End Function
        
    End Class
    
End Class
End Namespace
