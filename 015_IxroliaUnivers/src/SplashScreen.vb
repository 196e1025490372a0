''' <summary>
''' Shown while Loader's Load sets up the workstation; Loader writes each step into StatusText.
''' </summary>
Public NotInheritable Class SplashScreen

    Public Property StatusText() As String
        Get
            Return LabelStatus.Text
        End Get
        Set(ByVal value As String)
            ' The application framework may run the splash screen on its own thread.
            If Me.InvokeRequired Then
                Me.Invoke(New Action(Of String)(AddressOf SetStatusText), value)
            Else
                SetStatusText(value)
            End If
        End Set
    End Property

    Private Sub SetStatusText(ByVal value As String)
        LabelStatus.Text = value
        LabelStatus.Refresh()
    End Sub

End Class
