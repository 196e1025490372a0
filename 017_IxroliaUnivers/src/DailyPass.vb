''' <summary>
''' Asks for the support password of the day.
''' </summary>
Public Class DailyPass
    Inherits Form

    Public Passwd As String = ""
End Class
