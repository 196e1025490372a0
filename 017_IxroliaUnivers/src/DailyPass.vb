''' <summary>
''' Asks for the support password of the day.
''' </summary>
Public Class DailyPass

    Public Passwd As String = ""

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Passwd is set only on OK, so after Cancel the caller reads "".
        Passwd = TextBoxPasswd.Text
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

End Class
