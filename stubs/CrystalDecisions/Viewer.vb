' Stand-in for CrystalDecisions.Windows.Forms (Crystal Reports is a renderer that is not served):
' the report viewer shows the report it is given, with the viewer's parameter values, as plain text
' in a read-only text box. The display settings are kept and change nothing.
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _page As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
                                                    .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}
        Private _reportSource As Object
        Private _parameterFieldInfo As ParameterFields

        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean
        Public Property EnableToolTips() As Boolean
        Public Property SelectionFormula() As String
        Public Property ViewTimeSelectionFormula() As String
        Public Property ShowCloseButton() As Boolean
        Public Property ShowGotoPageButton() As Boolean
        Public Property ShowGroupTreeButton() As Boolean
        Public Property ShowRefreshButton() As Boolean
        Public Property ShowTextSearchButton() As Boolean

        Public Sub New()
            Controls.Add(_page)
        End Sub

        ''' <summary>Parameter values handed to the report shown.</summary>
        Public Property ParameterFieldInfo() As ParameterFields
            Get
                Return _parameterFieldInfo
            End Get
            Set(ByVal value As ParameterFields)
                _parameterFieldInfo = value
                ShowReport()
            End Set
        End Property

        Public Property ReportSource() As Object
            Get
                Return _reportSource
            End Get
            Set(ByVal value As Object)
                _reportSource = value
                ShowReport()
            End Set
        End Property

        Private Sub ShowReport()
            Dim report As ReportDocument = TryCast(_reportSource, ReportDocument)
            If report IsNot Nothing AndAlso _parameterFieldInfo IsNot Nothing Then report.ApplyParameters(_parameterFieldInfo)
            _page.Text = If(report Is Nothing, "", report.ReportText().Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf))
        End Sub
    End Class

End Namespace
