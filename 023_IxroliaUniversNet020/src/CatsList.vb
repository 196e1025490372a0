''' <summary>
''' Keeps the categories window reusable by hiding it rather than disposing it when the user closes
''' it.
''' </summary>
Public Class CatsList
    Private Sub CatsList_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            e.Cancel = True
        End If
    End Sub
End Class
