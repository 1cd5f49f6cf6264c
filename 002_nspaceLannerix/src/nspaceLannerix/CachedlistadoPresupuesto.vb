' Wraps the listadoPresupuesto report for Crystal Reports' ICachedReport caching. CreateReport
' builds a new report on every call. The properties give fixed answers: the report is cacheable,
' has no customized key, does not share database logon and uses the library's default timeout.
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Namespace nspaceLannerix
<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedlistadoPresupuesto
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    Public Sub New()
    End Sub

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New listadoPresupuesto()
        ' Hands over this component's site, Nothing when unsited, so the new report belongs to the
        ' same container.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' Returns Nothing for every request, so no customized cache key is ever supplied.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function

    ''' <summary>
    ''' Every setter in this class is empty, so assigned values are ignored and the getters keep
    ''' their constants.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Set(ByVal Value As Boolean)
        End Set

        Get
            Return True
        End Get
    End Property

    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get

        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overridable Property CacheTimeOut() As System.TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get

        Set(ByVal Value As System.TimeSpan)
        End Set
    End Property
End Class
End Namespace
