''' <summary>
''' Builds an AuditList from Net015.uv when the form loads, binds its AuditRecs to the report's
''' binding source and renders the report.
''' </summary>
Public Class AuditReportViewer

    Private Sub AuditReportViewer_Load(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles MyBase.Load

        Dim al As AuditList = New AuditList(Net015.uv)
        AuditRecBindingSource.DataSource = al.AuditRecs()
        ReportViewer1.RefreshReport()

    End Sub
End Class
