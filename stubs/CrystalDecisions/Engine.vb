' Stand-in for CrystalDecisions.CrystalReports.Engine (Crystal Reports is a renderer that is not
' served), with only the types and members that the program's code calls. There is no layout
' engine: a report keeps the data and parameter values it is given, and ExportToDisk writes them to
' the file as plain text, whatever the format asked for. A report's sections and objects come from
' its layout, the embedded resource that ResourceName (or a subreport's name) names, read as plain
' text with one entry a line:
'     Section <name>
'     FieldObject <name>  |  TextObject <name> <text>  |  SubreportObject <name> <subreport layout>
' A report whose layout is not embedded has no sections and no objects.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component

        Private ReadOnly _subreports As New Dictionary(Of String, ReportDocument)(StringComparer.OrdinalIgnoreCase)
        Private _definition As ReportDefinition
        Private _data As Object
        Private _name As String
        Private _assembly As Assembly

        Public ReadOnly Property DataDefinition() As New DataDefinition
        Public ReadOnly Property Database() As New Database
        Public ReadOnly Property PrintOptions() As New PrintOptions

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                If _definition Is Nothing Then
                    Dim source As Assembly = If(_assembly, Me.GetType().Assembly)
                    Dim name As String = LayoutName()
                    ' A layout name such as "Lista.rpt" matches a resource named "Lista.rpt" or
                    ' "App.Lista.rpt", case aside, and an empty name matches none, which leaves
                    ' the definition with no sections or objects, where Crystal Reports reads them
                    ' from the report file itself.
                    Dim resource As String = source.GetManifestResourceNames().FirstOrDefault(
                        Function(n) name <> "" AndAlso (n.Equals(name, StringComparison.OrdinalIgnoreCase) OrElse
                                                        n.EndsWith("." & name, StringComparison.OrdinalIgnoreCase)))
                    _definition = New ReportDefinition(Me, If(resource Is Nothing, Nothing, source.GetManifestResourceStream(resource)))
                End If
                Return _definition
            End Get
        End Property

        Friend Overridable Function LayoutName() As String
            Return _name
        End Function

        ''' <summary>Keeps the rows to report: a DataSet or a DataTable. Each table is one of Database.Tables.</summary>
        Public Sub SetDataSource(ByVal dataSet As Object)
            _data = dataSet
            ' Tables are rebuilt from the given data, one per DataTable, so before SetDataSource
            ' the list is empty and SetDatabaseLogon reaches no table; in Crystal Reports the
            ' tables come from the report's own layout.
            Database.Tables.Clear()
            For Each table As DataTable In DataTables()
                Database.Tables.Add(New Table(table.TableName))
            Next
        End Sub

        Private Function DataTables() As IEnumerable(Of DataTable)
            If TypeOf _data Is DataSet Then Return CType(_data, DataSet).Tables.Cast(Of DataTable)()
            If TypeOf _data Is DataTable Then Return {CType(_data, DataTable)}
            Return New DataTable() {}
        End Function

        Public Sub SetParameterValue(ByVal name As String, ByVal value As Object)
            Dim field As ParameterField = DataDefinition.ParameterFields.Field(name)
            field.CurrentValues.Clear()
            field.CurrentValues.Add(New ParameterDiscreteValue With {.Value = value})
        End Sub

        ''' <summary>Takes the values of the given fields (a viewer's) as this report's own.</summary>
        Friend Sub ApplyParameters(ByVal fields As ParameterFields)
            For Each given As ParameterField In fields
                Dim field As ParameterField = DataDefinition.ParameterFields.Field(given.ParameterFieldName)
                If field IsNot given Then
                    field.CurrentValues.Clear()
                    field.CurrentValues.AddRange(given.CurrentValues)
                End If
            Next
        End Sub

        ''' <summary>
        ''' The log-on is only stored on each table and no database is ever read, the rows coming
        ''' only from SetDataSource, whereas Crystal Reports logs on with these details to fetch the
        ''' table's data.
        ''' </summary>
        Public Sub SetDatabaseLogon(ByVal user As String, ByVal password As String, ByVal server As String, ByVal database As String)
            For Each table As Table In Me.Database.Tables
                With table.LogOnInfo.ConnectionInfo
                    .UserID = user
                    .Password = password
                    .ServerName = server
                    .DatabaseName = database
                End With
            Next
        End Sub

        ''' <summary>The subreport of that name; the same document each time it is opened.</summary>
        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            Dim subreport As ReportDocument = Nothing
            If Not _subreports.TryGetValue(subreportName, subreport) Then
                subreport = New ReportDocument With {._name = subreportName, ._assembly = If(_assembly, Me.GetType().Assembly)}
                _subreports.Add(subreportName, subreport)
            End If
            Return subreport
        End Function

        Public Sub ExportToDisk(ByVal formatType As ExportFormatType, ByVal fileName As String)
            ' formatType is ignored, so the file always receives ReportText as plain text, unlike
            ' Crystal Reports, which writes PDF or Word as asked.
            File.WriteAllText(fileName, ReportText())
        End Sub

        ''' <summary>The report as plain text: its name, its parameters, then each table's rows, then its subreports.</summary>
        Friend Function ReportText() As String
            Dim text As New StringBuilder
            text.AppendLine(If(String.IsNullOrEmpty(LayoutName()), Me.GetType().Name, LayoutName()))
            For Each field As ParameterField In DataDefinition.ParameterFields
                text.AppendLine(field.ParameterFieldName & " = " &
                                String.Join(", ", field.CurrentValues.OfType(Of ParameterDiscreteValue).Select(Function(v) Convert.ToString(v.Value))))
            Next
            For Each table As DataTable In DataTables()
                text.AppendLine().AppendLine("[" & table.TableName & "]")
                text.AppendLine(String.Join(vbTab, table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
                For Each row As DataRow In table.Rows
                    If row.RowState <> DataRowState.Deleted Then text.AppendLine(String.Join(vbTab, row.ItemArray.Select(Function(v) Convert.ToString(v))))
                Next
            Next
            For Each subreport As ReportDocument In _subreports.Values
                text.AppendLine().Append(subreport.ReportText())
            Next
            Return text.ToString()
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName() As String
        Public Overridable Property NewGenerator() As Boolean
        Public Overridable Property FullResourceName() As String

        Friend Overrides Function LayoutName() As String
            Return ResourceName
        End Function
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections() As New Sections
        Public ReadOnly Property ReportObjects() As New ReportObjects

        Friend Sub New(ByVal owner As ReportDocument, ByVal layout As Stream)
            If layout Is Nothing Then Return
            Dim section As Section = Nothing
            Using reader As New StreamReader(layout)
                Do While reader.Peek() >= 0
                    Dim line As String = reader.ReadLine().Trim()
                    Dim parts() As String = line.Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
                    If parts.Length = 0 OrElse line.StartsWith("#") Then Continue Do
                    Dim extra As String = If(parts.Length > 2, parts(2), "")
                    Dim item As ReportObject
                    Select Case parts(0)
                        Case "Section"
                            section = New Section(parts(1))
                            Sections.Add(section)
                            Continue Do
                        Case "FieldObject"
                            item = New FieldObject(parts(1))
                        Case "TextObject"
                            item = New TextObject(parts(1)) With {.Text = extra}
                        Case "SubreportObject"
                            item = New SubreportObject(parts(1), extra, owner)
                        Case Else
                            Throw New InvalidDataException("Unknown report layout entry: " & line)
                    End Select
                    If section Is Nothing Then
                        section = New Section("Section1")
                        Sections.Add(section)
                    End If
                    section.ReportObjects.Add(item)
                    ReportObjects.Add(item)
                Loop
            End Using
        End Sub
    End Class

    Public MustInherit Class SCRCollection
        Implements IEnumerable

        Protected ReadOnly List As New ArrayList

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Friend Sub Add(ByVal item As Object)
            List.Add(item)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Sections
        Inherits SCRCollection

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                Return CType(List(index), Section)
            End Get
        End Property
    End Class

    Public Class ReportObjects
        Inherits SCRCollection

        Default Public ReadOnly Property Item(ByVal index As Integer) As ReportObject
            Get
                Return CType(List(index), ReportObject)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As ReportObject
            Get
                For Each reportObject As ReportObject In List
                    If String.Equals(reportObject.Name, name, StringComparison.OrdinalIgnoreCase) Then Return reportObject
                Next
                Throw New ArgumentException("The report has no object named '" & name & "'.")
            End Get
        End Property
    End Class

    Public Class Section
        Public ReadOnly Property Name() As String
        Public ReadOnly Property ReportObjects() As New ReportObjects

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public MustInherit Class ReportObject
        Public ReadOnly Property Name() As String
        Public Property Height() As Integer
        Public MustOverride ReadOnly Property Kind() As ReportObjectKind

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class FieldFormat
    End Class

    Public Class FieldObject
        Inherits ReportObject

        Public ReadOnly Property FieldFormat() As New FieldFormat
        Public ReadOnly Property Font() As Font

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Overrides ReadOnly Property Kind() As ReportObjectKind
            Get
                Return ReportObjectKind.FieldObject
            End Get
        End Property

        Public Sub ApplyFont(ByVal font As Font)
            ' The font is only stored, and ReportText writes no formatting, so unlike Crystal
            ' Reports this changes no output.
            _Font = font
        End Sub
    End Class

    Public Class TextObject
        Inherits ReportObject

        Public Property Text() As String

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Overrides ReadOnly Property Kind() As ReportObjectKind
            Get
                Return ReportObjectKind.TextObject
            End Get
        End Property
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Private ReadOnly _owner As ReportDocument
        Public ReadOnly Property SubreportName() As String

        Friend Sub New(ByVal name As String, ByVal subreportName As String, ByVal owner As ReportDocument)
            MyBase.New(name)
            Me.SubreportName = subreportName
            _owner = owner
        End Sub

        Public Overrides ReadOnly Property Kind() As ReportObjectKind
            Get
                Return ReportObjectKind.SubreportObject
            End Get
        End Property

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            Return _owner.OpenSubreport(subreportName)
        End Function
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields() As New ParameterFields
    End Class

    Public Class Database
        Public ReadOnly Property Tables() As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Table
        Public ReadOnly Property Name() As String
        Public ReadOnly Property LogOnInfo() As New TableLogOnInfo

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Sub ApplyLogOnInfo(ByVal logOnInfo As TableLogOnInfo)
            _LogOnInfo = logOnInfo
        End Sub
    End Class

    Public Class PrintOptions
        ''' <summary>
        ''' The orientation is only kept, and nothing here lays out or prints pages, so unlike
        ''' Crystal Reports it affects no output.
        ''' </summary>
        Public Property PaperOrientation() As PaperOrientation
    End Class

End Namespace
