''' <summary>
''' Cancel dialog that sets a Cancel result, tells its preview form to quit saving, then closes
''' itself.
''' </summary>
Public Class CancelSaveAs

    Private previewForm As UniversPreview

    Public Sub New(ByVal f As UniversPreview)
        InitializeComponent()
        ' Kept so the cancel handler can call back into this preview form.
        previewForm = f
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        previewForm.quitSaveAs()
        Me.Close()
    End Sub
End Class
