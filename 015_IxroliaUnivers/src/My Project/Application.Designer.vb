Namespace My

    'The desktop's start: the splash screen first, then the Loader, which is handed the splash before its Load runs.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Dim UniversLoader As New Global.Ixrolia.Univers.Loader
            UniversLoader.splash = CType(Me.SplashScreen, Global.Ixrolia.Univers.SplashScreen)
            Me.MainForm = UniversLoader
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = New Global.Ixrolia.Univers.SplashScreen
        End Sub
    End Class

End Namespace
