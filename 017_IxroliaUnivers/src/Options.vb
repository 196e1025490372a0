''' <summary>
''' Edit > Options: the default selection filter and the signed-on user's password change.
''' </summary>
Public Class Options
    Inherits Form

    Public AlwaysUseLastSelfil As Boolean = True
    Public SelfilSelection As Integer = -1
    Friend TextBoxPasswd As New TextBox
    Friend TextBoxNewPasswd As New TextBox
    Friend TextBoxNewPasswd2 As New TextBox

    Public Sub New(ByVal owner As MainMenu, ByVal uv As Routines)
    End Sub
End Class
