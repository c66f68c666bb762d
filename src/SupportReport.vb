' When the form loads, it fills a Crystal report from a fixed server and database, using
' credentials from settings, and shows it in the viewer.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class SupportReport
    Dim Report1 As New CrystalReport1
    Private Sub SupportReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Report1.Refresh()
        ' Only the first data source connection gets these credentials.
        Report1.DataSourceConnections(0).SetConnection("dbserver.example", "erp_database", My.Settings.ReportDbUser, My.Settings.ReportDbPassword)
        CRViewer1.ReportSource = Report1
        CRViewer1.RefreshReport()
        CRViewer1.Visible = True
    End Sub
End Class
