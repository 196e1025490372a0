''' <summary>
''' The run set-up of a selection filter (Setup in the modules' toolbars): key range, finds,
''' sample rate and chained table, kept in the Selfil's run parameters.
''' </summary>
Public Class SelfilRunDialog
    Inherits Form

    Private sel As Selfil

    Public Sub New(ByVal s As Selfil)
        sel = s
    End Sub
End Class
