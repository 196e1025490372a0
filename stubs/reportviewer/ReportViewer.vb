' Stand-in for Microsoft.Reporting.WinForms (ReportViewer, LocalReport, ReportDataSource), which is not served here.
' Only the members Net015's AuditReportViewer uses. RefreshReport shows the first data source's records plainly in a
' read-only grid (one column per public property) instead of rendering the report definition.

''' <summary>Stands in for Microsoft.Reporting.WinForms.ReportDataSource: a named data source of a report.</summary>
Public Class ReportDataSource
    Public Property Name As String
    Public Property Value As Object
End Class

''' <summary>Stands in for Microsoft.Reporting.WinForms.LocalReport: the report's definition name and data sources.</summary>
Public Class LocalReport
    Public Property ReportEmbeddedResource As String
    Public ReadOnly Property DataSources As New Collection(Of ReportDataSource)
End Class

''' <summary>Stands in for Microsoft.Reporting.WinForms.ReportViewer: shows the bound records in a grid.</summary>
Public Class ReportViewer
    Inherits UserControl

    Public ReadOnly Property LocalReport As New LocalReport
    Private ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True,
        .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False,
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}

    Public Sub New()
        Controls.Add(grid)
    End Sub

    ''' <summary>Binds the grid to the first data source, so the records show.</summary>
    Public Sub RefreshReport()
        If LocalReport.DataSources.Count > 0 Then grid.DataSource = LocalReport.DataSources(0).Value
        grid.AutoResizeColumns()
    End Sub
End Class
