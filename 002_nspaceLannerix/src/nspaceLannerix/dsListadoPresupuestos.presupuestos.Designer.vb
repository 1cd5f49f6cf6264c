Option Strict Off
Option Explicit On

Namespace nspaceLannerix
Partial Public Class dsListadoPresupuestos
    Inherits Global.System.Data.DataSet
    
    Partial Public Class presupuestosDataTable
        Inherits Global.System.Data.TypedTableBase(Of presupuestosRow)
        
        Private idColumn7 As Global.System.Data.DataColumn
        
        Private codColumn2 As Global.System.Data.DataColumn
        
        Private numPreColumnField As Global.System.Data.DataColumn
        
        Private resColumn2 As Global.System.Data.DataColumn
        
        Private texColumn2 As Global.System.Data.DataColumn
        
        Private obsColumn2 As Global.System.Data.DataColumn
        
        Private fechaPreColumnField As Global.System.Data.DataColumn
        
        Private fechaValColumnField As Global.System.Data.DataColumn
        
        Private diasValColumnField As Global.System.Data.DataColumn
        
        Private idClienteColumnField As Global.System.Data.DataColumn
        
        Private idComercialColumnField As Global.System.Data.DataColumn
        
        Private importeColumn2 As Global.System.Data.DataColumn
        
        Private importeNetoColumnField As Global.System.Data.DataColumn
        
        Private ivaColumn2 As Global.System.Data.DataColumn
        
        Private importeBrutoColumnField As Global.System.Data.DataColumn
        
        Private dtoColumn2 As Global.System.Data.DataColumn
        
        Private importeTotalColumnField As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function FindByid(ByVal id As Integer) As presupuestosRow
            Return CType(Me.Rows.Find(New Object() {id}),presupuestosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As presupuestosDataTable = CType(MyBase.Clone,presupuestosDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New presupuestosDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.idColumn7 = MyBase.Columns("id")
            Me.codColumn2 = MyBase.Columns("cod")
            Me.numPreColumnField = MyBase.Columns("num_pre")
            Me.resColumn2 = MyBase.Columns("res")
            Me.texColumn2 = MyBase.Columns("tex")
            Me.obsColumn2 = MyBase.Columns("obs")
            Me.fechaPreColumnField = MyBase.Columns("fecha_pre")
            Me.fechaValColumnField = MyBase.Columns("fecha_val")
            Me.diasValColumnField = MyBase.Columns("dias_val")
            Me.idClienteColumnField = MyBase.Columns("id_cliente")
            Me.idComercialColumnField = MyBase.Columns("id_comercial")
            Me.importeColumn2 = MyBase.Columns("importe")
            Me.importeNetoColumnField = MyBase.Columns("importe_neto")
            Me.ivaColumn2 = MyBase.Columns("iva")
            Me.importeBrutoColumnField = MyBase.Columns("importe_bruto")
            Me.dtoColumn2 = MyBase.Columns("dto")
            Me.importeTotalColumnField = MyBase.Columns("importe_total")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.idColumn7 = New Global.System.Data.DataColumn("id", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.idColumn7)
            Me.codColumn2 = New Global.System.Data.DataColumn("cod", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.codColumn2)
            Me.numPreColumnField = New Global.System.Data.DataColumn("num_pre", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.numPreColumnField)
            Me.resColumn2 = New Global.System.Data.DataColumn("res", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.resColumn2)
            Me.texColumn2 = New Global.System.Data.DataColumn("tex", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.texColumn2)
            Me.obsColumn2 = New Global.System.Data.DataColumn("obs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.obsColumn2)
            Me.fechaPreColumnField = New Global.System.Data.DataColumn("fecha_pre", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.fechaPreColumnField)
            Me.fechaValColumnField = New Global.System.Data.DataColumn("fecha_val", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.fechaValColumnField)
            Me.diasValColumnField = New Global.System.Data.DataColumn("dias_val", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.diasValColumnField)
            Me.idClienteColumnField = New Global.System.Data.DataColumn("id_cliente", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.idClienteColumnField)
            Me.idComercialColumnField = New Global.System.Data.DataColumn("id_comercial", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.idComercialColumnField)
            Me.importeColumn2 = New Global.System.Data.DataColumn("importe", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.importeColumn2)
            Me.importeNetoColumnField = New Global.System.Data.DataColumn("importe_neto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.importeNetoColumnField)
            Me.ivaColumn2 = New Global.System.Data.DataColumn("iva", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.ivaColumn2)
            Me.importeBrutoColumnField = New Global.System.Data.DataColumn("importe_bruto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.importeBrutoColumnField)
            Me.dtoColumn2 = New Global.System.Data.DataColumn("dto", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.dtoColumn2)
            Me.importeTotalColumnField = New Global.System.Data.DataColumn("importe_total", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.importeTotalColumnField)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.idColumn7}, true))
            Me.idColumn7.AllowDBNull = false
            Me.idColumn7.Unique = true
            Me.ivaColumn2.AllowDBNull = false
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewpresupuestosRow() As presupuestosRow
            Return CType(Me.NewRow,presupuestosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New presupuestosRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(presupuestosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent presupuestosRowChanged(Me, New presupuestosRowChangeEvent(CType(e.Row,presupuestosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent presupuestosRowChanging(Me, New presupuestosRowChangeEvent(CType(e.Row,presupuestosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent presupuestosRowDeleted(Me, New presupuestosRowChangeEvent(CType(e.Row,presupuestosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent presupuestosRowDeleting(Me, New presupuestosRowChangeEvent(CType(e.Row,presupuestosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemovepresupuestosRow(ByVal row As presupuestosRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As dsListadoPresupuestos = New dsListadoPresupuestos()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "presupuestosDataTable"
            type.Attributes.Add(attribute2)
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
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class presupuestosRow
        Inherits Global.System.Data.DataRow
        
        Private presupuestosTable As presupuestosDataTable
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.presupuestosTable = CType(Me.Table,presupuestosDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property id() As Integer
            Get
                Return CType(Me(Me.presupuestosTable.idColumn),Integer)
            End Get
            Set
                Me(Me.presupuestosTable.idColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cod() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.codColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna cod.codColumn de la tabla presupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.codColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property num_pre() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.num_preColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna num_pre.num_preColumn de la tabla presupuest"& _ 
                            "os", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.num_preColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property res() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.resColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna res.resColumn de la tabla presupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.resColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property tex() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.texColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna tex.texColumn de la tabla presupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.texColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property obs() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.obsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna obs.obsColumn de la tabla presupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.obsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property fecha_pre() As Date
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.fecha_preColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna fecha_pre.fecha_preColumn de la tabla presupues"& _ 
                            "tos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.fecha_preColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property fecha_val() As Date
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.fecha_valColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna fecha_val.fecha_valColumn de la tabla presupues"& _ 
                            "tos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.fecha_valColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property dias_val() As Integer
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.dias_valColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna dias_val.dias_valColumn de la tabla presupuesto"& _ 
                            "s", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.dias_valColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property id_cliente() As Integer
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.id_clienteColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna id_cliente.id_clienteColumn de la tabla presupue"& _ 
                            "stos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.id_clienteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property id_comercial() As Integer
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.id_comercialColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna id_comercial.id_comercialColumn de la tabla pre"& _ 
                            "supuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.id_comercialColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property importe() As Decimal
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.importeColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna importe.importeColumn de la tabla presupuesto"& _ 
                            "s", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.importeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property importe_neto() As Decimal
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.importe_netoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna importe_neto.importe_netoColumn de la tabla pre"& _ 
                            "supuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.importe_netoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property iva() As Decimal
            Get
                Return CType(Me(Me.presupuestosTable.ivaColumn),Decimal)
            End Get
            Set
                Me(Me.presupuestosTable.ivaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property importe_bruto() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.importe_brutoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna importe_bruto.importe_brutoColumn de la tabla p"& _ 
                            "resupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.importe_brutoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property dto() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.dtoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna dto.dtoColumn de la tabla presupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.dtoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property importe_total() As String
            Get
                Try 
                    Return CType(Me(Me.presupuestosTable.importe_totalColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error en el valor de la columna importe_total.importe_totalColumn de la tabla p"& _ 
                            "resupuestos", e)
                End Try
            End Get
            Set
                Me(Me.presupuestosTable.importe_totalColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property comercialesRow() As comercialesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("comercialespresupuestos")),comercialesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("comercialespresupuestos"))
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property clientesRow() As clientesRow
            Get
                Return CType(Me.GetParentRow(Me.Table.ParentRelations("clientespresupuestos")),clientesRow)
            End Get
            Set
                Me.SetParentRow(value, Me.Table.ParentRelations("clientespresupuestos"))
            End Set
        End Property
        
    End Class
    
End Class
End Namespace
