' Stand-in for CrystalDecisions.Shared (Crystal Reports is a renderer that is not served): the
' parameter, export and log-on types that the program's code uses, with only the members it calls.
Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        PortableDocFormat
        WordForWindows
    End Enum

    Public Enum ReportObjectKind
        FieldObject
        TextObject
        SubreportObject
    End Enum

    Public Enum PaperOrientation
        DefaultPaperOrientation
        Portrait
        Landscape
    End Enum

    Public Enum ConnectionInfoType
        Unknown
    End Enum

    Public Interface IParameterField
    End Interface

    Public MustInherit Class ParameterValue
    End Class

    Public Class ParameterDiscreteValue
        Inherits ParameterValue
        Public Property Value() As Object
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterValue)
    End Class

    ''' <summary>A report parameter: its name and the values it is given.</summary>
    Public Class ParameterField
        Implements IParameterField
        Public Property ParameterFieldName() As String
        Public ReadOnly Property CurrentValues() As New ParameterValues
    End Class

    Public Class ParameterFields
        Inherits List(Of ParameterField)

        ''' <summary>The field of that name, made and added when there is none yet.</summary>
        Friend Function Field(ByVal name As String) As ParameterField
            Dim f As ParameterField = Find(Function(p) String.Equals(p.ParameterFieldName, name, StringComparison.OrdinalIgnoreCase))
            If f Is Nothing Then
                f = New ParameterField With {.ParameterFieldName = name}
                Add(f)
            End If
            Return f
        End Function
    End Class

    Public Class ConnectionInfo
        Public Property ServerName() As String
        Public Property DatabaseName() As String
        Public Property UserID() As String
        Public Property Password() As String
        Public Property Type() As ConnectionInfoType
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo() As New ConnectionInfo
    End Class

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class

End Namespace
