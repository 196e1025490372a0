''' <summary>
''' Help > About.
''' </summary>
Public Class AboutBox
    Inherits Form
End Class
