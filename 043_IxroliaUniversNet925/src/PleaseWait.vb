''' <summary>
''' Modeless "please wait" form that Form1 shows while it builds the Database (Form7) and Modules
''' (Form3) forms, and closes once they are shown.
''' </summary>
Public Class PleaseWait

    Private Sub PleaseWait_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The caller goes on building the next form at once, so the text is painted now.
        Me.Refresh()
    End Sub

End Class
