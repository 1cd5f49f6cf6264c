' Points a Crystal Reports document and its subreports at one database before printing.
' ApplyLogonToReport builds one ConnectionInfo from the g_BD, g_Servidor, g_Login and g_Clave
' globals. It passes that object to ApplyLogonToTable for every table of the main report and of
' each subreport found in the report sections. It then sets the database logon on each subreport
' and finally on the main report. Every table call shares the same ConnectionInfo object, so each
' call overwrites its Type.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits System.Windows.Forms.Form

    Private Sub ApplyLogonToReport(ByVal ReporteI As ReportDocument)
        Dim ConexionRptI As New ConnectionInfo

        ConexionRptI.DatabaseName = g_BD
        ConexionRptI.ServerName = g_Servidor
        ConexionRptI.UserID = g_Login
        ConexionRptI.Password = g_Clave

        'PROPIEDAD TABLE DE LOS SP CORRESPONDIENTE AL REPORTE
        Dim tables As CrystalDecisions.CrystalReports.Engine.Table
        ' Only the main report's own tables are covered here; subreport tables belong to separate
        ' documents reached through the section walk below.
        For Each tables In ReporteI.Database.Tables
            ApplyLogonToTable(tables, ConexionRptI)
        Next tables

        Dim currentReportObject As CrystalDecisions.CrystalReports.Engine.ReportObject
        Dim subreport As CrystalDecisions.CrystalReports.Engine.SubreportObject
        Dim sbrDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument
        For Each reportSection As CrystalDecisions.CrystalReports.Engine.Section In ReporteI.ReportDefinition.Sections
            For Each currentReportObject In reportSection.ReportObjects
                ' Only objects of kind SubreportObject are acted on; every other report object
                ' kind falls through the Select unchanged.
                Select Case currentReportObject.Kind
                    Case ReportObjectKind.SubreportObject
                        subreport = DirectCast(currentReportObject, CrystalDecisions.CrystalReports.Engine.SubreportObject)
                        sbrDoc = subreport.OpenSubreport(subreport.SubreportName)
                        Dim myTable As CrystalDecisions.CrystalReports.Engine.Table

                        For Each myTable In sbrDoc.Database.Tables
                            ApplyLogonToTable(myTable, ConexionRptI)
                        Next
                        sbrDoc.SetDatabaseLogon(ConexionRptI.UserID, ConexionRptI.Password, ConexionRptI.ServerName, ConexionRptI.DatabaseName)
                End Select
            Next
        Next

        ReporteI.SetDatabaseLogon(ConexionRptI.UserID, ConexionRptI.Password, ConexionRptI.ServerName, ConexionRptI.DatabaseName)
    End Sub
    Private Sub ApplyLogonToTable(ByVal tableI As CrystalDecisions.CrystalReports.Engine.Table,
                                  ByVal crConnectionInfo As CrystalDecisions.Shared.ConnectionInfo)

        Dim tableLogOnInfo As CrystalDecisions.Shared.TableLogOnInfo = tableI.LogOnInfo
        ' Copies the table's existing connection type into the shared info, so after the loops it
        ' holds the type of whichever table was processed last.
        crConnectionInfo.Type = tableLogOnInfo.ConnectionInfo.Type

        tableLogOnInfo.ConnectionInfo = crConnectionInfo
        tableI.LogOnInfo.ConnectionInfo.DatabaseName = crConnectionInfo.DatabaseName
        tableI.LogOnInfo.ConnectionInfo.ServerName = crConnectionInfo.ServerName
        tableI.LogOnInfo.ConnectionInfo.UserID = crConnectionInfo.UserID
        tableI.LogOnInfo.ConnectionInfo.Password = crConnectionInfo.Password
        tableI.LogOnInfo.ConnectionInfo.Type = crConnectionInfo.Type

        ' The edited log-on info takes effect on the table only once it is applied here.
        tableI.ApplyLogOnInfo(tableLogOnInfo)

    End Sub

End Class
End Namespace
