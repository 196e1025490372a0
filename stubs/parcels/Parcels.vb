' Stand-in for Parcels.exe, Univers Data Maintenance, a program that no part of the repo holds. The desktop
' (MainMenu, Data Maintenance) starts it from EXE_PATH, activates it while it runs, and refuses Exit and System
' Administration until it has exited. This stand-in only shows a window that says it runs, until it is closed.
Module Parcels

    <STAThread()> _
    Sub Main()
        Dim running As New Form
        running.Text = "Univers Data Maintenance"
        Dim info As New Label
        info.Dock = DockStyle.Fill
        info.TextAlign = Drawing.ContentAlignment.MiddleCenter
        info.Text = "Parcels.exe stand-in: Data Maintenance is running." & vbCrLf & "Close this window to end it."
        running.Controls.Add(info)
        Application.Run(running)
    End Sub

End Module
