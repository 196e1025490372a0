''' <summary>
''' File > Print of the market extract format: the grid's rows as a report.
''' </summary>
Public Class MXreportViewer

    Private mxForm As MXForm

    Public Sub New(ByVal f As MXForm)
        InitializeComponent()
        mxForm = f
    End Sub

    Private Sub MXreportViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MXdataBindingSource.DataSource = New MXreportData(mxForm.DataGridView1).rowList
        ReportViewer1.RefreshReport()
    End Sub
End Class
