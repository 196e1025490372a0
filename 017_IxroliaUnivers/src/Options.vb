''' <summary>
''' Edit > Options: the default selection filter and the signed-on user's password change.
''' </summary>
Public Class Options

    Public AlwaysUseLastSelfil As Boolean = True
    Public SelfilSelection As Integer = -1

    ' MainMenu keeps its choice to itself, so the choice last made here is shown again.
    Private Shared lastAlwaysUseLastSelfil As Boolean = True

    Public Sub New(ByVal owner As MainMenu, ByVal uv As Routines)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' The same sorted list the modules' selection filter boxes show, so an index means the same entry.
        Dim selfilFile As Integer = FreeFile()
        Try
            ComboBoxSelfil.Items.AddRange(New Selfil(uv).selfil_index)
        Catch ex As Exception
            ' Selfil leaves the file it failed on open; it took the first free number.
            FileClose(selfilFile)
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Options.New()")
        End Try
        If owner.SelfilSection < ComboBoxSelfil.Items.Count Then ComboBoxSelfil.SelectedIndex = owner.SelfilSection
        RadioButtonLastSelfil.Checked = lastAlwaysUseLastSelfil
        RadioButtonFixedSelfil.Checked = Not lastAlwaysUseLastSelfil
        ComboBoxSelfil.Enabled = RadioButtonFixedSelfil.Checked
        ' Passwords live in the security file, so they can only be changed with security on.
        GroupBoxPasswd.Enabled = uv.security_is_on

    End Sub

    Private Sub RadioButtonFixedSelfil_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonFixedSelfil.CheckedChanged
        ComboBoxSelfil.Enabled = RadioButtonFixedSelfil.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        AlwaysUseLastSelfil = RadioButtonLastSelfil.Checked
        SelfilSelection = ComboBoxSelfil.SelectedIndex
        lastAlwaysUseLastSelfil = AlwaysUseLastSelfil
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

End Class
