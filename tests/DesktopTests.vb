''' <summary>
''' The desktop UV005N75: Loader's start with security off and on, the module windows, Options, the daily support
''' password, Data Maintenance and the close-down, through Loader and MainMenu as the program joins them. The modal
''' windows the desktop opens are answered from Application.Idle; each message box is noted and closed.
''' </summary>
Public Class DesktopTests
    Implements IDisposable

    ''' <summary>
    ''' Finds the private instance fields that the tests reach by reflection: the message box's
    ''' msgbox_text, Loader's splash and MainMenu's dmProc.
    ''' </summary>
    Private Const Hidden As System.Reflection.BindingFlags = System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance
    ''' <summary>
    ''' Holds the text of every message box that Answer closed, in the order shown, so a test can
    ''' compare the whole sequence at once.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' A first-in, first-out queue of replies keyed by form type; only the head entry is ever
    ''' tried, so replies must be queued in the order the desktop will show its dialogs.
    ''' </summary>
    Private ReadOnly answers As New List(Of KeyValuePair(Of Type, Action(Of System.Windows.Forms.Form)))
    Private answering As Boolean                    ' a box that an answer raises is closed before the next answer

    ''' <summary>
    ''' Application.Idle is raised inside the message loop of any modal dialog and by DoEvents, so
    ''' replies reach dialogs opened by calls that do not return until the dialog closes.
    ''' </summary>
    Public Sub New()
        AddHandler System.Windows.Forms.Application.Idle, AddressOf Answer
    End Sub

    ''' <summary>
    ''' Closes every open form before unhooking Idle. The list is copied first because closing a
    ''' form changes OpenForms, and unhooking stops this instance from answering dialogs in a later
    ''' test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            f.Close()
        Next
        RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Answer
    End Sub

    ''' <summary>
    ''' Handles at most one form per Idle pass and then returns. Any visible message box is recorded
    ''' and closed first; otherwise the head reply runs if its type matches a visible form, and
    ''' hidden forms are skipped.
    ''' </summary>
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
            If Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                f.Close()
                Return
            End If
            ' The type must match exactly. While an answer runs, a nested loop can raise Idle
            ' again; the flag keeps the next queued reply for the same dialog type (such as the
            ' second SignOn after a refused one) from being applied before the first action has
            ' returned.
            If answers.Count > 0 AndAlso Not answering AndAlso answers(0).Key Is f.GetType() Then
                Dim act As Action(Of System.Windows.Forms.Form) = answers(0).Value
                ' The entry is removed before it runs, so a nested Idle pass sees the next reply
                ' as the head.
                answers.RemoveAt(0)
                answering = True : act(f) : answering = False
                Return
            End If
        Next
    End Sub

    ''' <summary>The next dialog of type T that the desktop shows gets this answer.</summary>
    Private Sub Reply(Of T As System.Windows.Forms.Form)(ByVal act As Action(Of T))
        ' Wraps the typed action in one that takes any Form and casts it back to T, so replies for
        ' different dialog types can share one queue.
        answers.Add(New KeyValuePair(Of Type, Action(Of System.Windows.Forms.Form))(GetType(T), Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>
    ''' Queues one sign-on answer that fills in user and password and clicks OK. It must be queued
    ''' before Start, because the dialog is shown while the Loader is starting.
    ''' </summary>
    Private Sub SignOn(ByVal user As String, ByVal password As String)
        Reply(Of SignOnDialog)(Sub(d)
                                   d.TextBoxUser.Text = user
                                   d.TextBoxPasswd.Text = password
                                   d.OK_Button.PerformClick()
                               End Sub)
    End Sub

    ''' <summary>A copy of the sample data set whose EXE folder holds these module files and Parcels.exe.</summary>
    Private Shared Function Workstation(ByVal ParamArray modules() As String) As String
        ' Each call gets a fresh sample copy; its parent folder holds the exe and data folders
        ' next to the workstation folder.
        Dim ws As String = TestData.Sample()
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(ws), "exe")
        For Each m As String In modules
            ' Only the existence of each module file matters; they are written empty. With module
            ' 020 present, MENU001.INI has 020=1, while the absent 095 gives 095=0.
            IO.File.WriteAllText(IO.Path.Combine(exe, "UV" & m & "N76.dll"), "")
        Next
        ' Data Maintenance needs Parcels.exe in the exe folder to have a process to start.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Parcels.exe"), IO.Path.Combine(exe, "Parcels.exe"))
        Return ws
    End Function

    Private Shared Function Data(ByVal ws As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(ws), "data") & "/"
    End Function

    ''' <summary>
    ''' The tests read fixed offsets in this file: 48 is the stations online, 56 is the audit
    ''' pointer, and station records start at 400 and 600, with rights at +9 and a 3-character user
    ''' at +12.
    ''' </summary>
    Private Shared Function U011(ByVal ws As String) As Byte()
        Return IO.File.ReadAllBytes(Data(ws) & "U011NS70.USR")
    End Function

    Private Shared Function Ascii(ByVal bytes As Byte(), ByVal index As Integer, ByVal count As Integer) As String
        Return System.Text.Encoding.ASCII.GetString(bytes, index, count)
    End Function

    ''' <summary>What the program's start does: the splash first, then the Loader in the workstation folder.</summary>
    Private Shared Function Start(ByVal ws As String) As Loader
        ' The Loader writes its hand-off files (U000V000, U000N001, MENU001.INI) into the current
        ' directory, so it has to run inside the workstation folder.
        ChDir(ws)
        Dim loader As New Loader
        ' Puts a SplashScreen into Loader's private splash field before Show, as the program's own
        ' start does.
        GetType(Loader).GetField("splash", Hidden).SetValue(loader, New SplashScreen)
        ' Show runs the Loader's start, which opens the desktop or, with security on, shows the
        ' sign-on dialog modally.
        loader.Show()
        Return loader
    End Function

    Private Shared Function Desktop() As MainMenu
        ' Single fails unless exactly one desktop is open, so every caller also checks that the
        ' start produced one.
        Return System.Windows.Forms.Application.OpenForms.OfType(Of MainMenu)().Single()
    End Function

    ''' <summary>A started and closed first station, then a security file as Net015's first-time set-up makes it,
    ''' with a user RON at level 221 and Selfil Maintenance (module 095) at 238.</summary>
    Private Shared Function SecuredWorkstation() As String
        Dim ws As String = Workstation("095")
        Start(ws)
        Desktop().Close()
        ' Only z_data_path is set, so Security works directly on the files of this workstation's
        ' data folder.
        Dim sec As New Security(New Routines With {.z_data_path = Data(ws)})
        sec.Initialize("ADM", "SECRET")
        sec.addUser("RON", "READON", Chr(221))
        ' Six characters, with 238 in the sixth place; the summary above ties that place to Selfil
        ' Maintenance.
        sec.ModuleAccess = StrDup(5, Chr(0)) & Chr(238)
        ' Writes the security file and then releases the admin session, so the next Start finds
        ' security on.
        sec.PutSecur(True)
        sec.adminRelease()
        Return ws
    End Function

    <Fact>
    Public Sub StartWithSecurityOffWritesHandOffFilesAndRights()
        ' With security off, no sign-on reply is queued and Start reaches the desktop directly.
        Dim ws As String = Workstation("020")
        Start(ws)
        Dim menu As MainMenu = Desktop()
        Assert.Equal("Univers Desktop - Sample Assessing Office", menu.Text)
        Assert.Equal({"CLT=001", "1"}, IO.File.ReadAllLines(IO.Path.Combine(ws, "U000V000")))
        Assert.Equal(Data(ws).Replace("/", "\"), IO.File.ReadAllLines(IO.Path.Combine(ws, "U000N001"))(5).Replace("/", "\"))
        Assert.Contains("SECURITY=NO", IO.File.ReadAllLines(IO.Path.Combine(ws, "UVGUILNK")))
        Dim menuFile As String() = IO.File.ReadAllLines(IO.Path.Combine(ws, "MENU001.INI"))
        Assert.Contains("020=1", menuFile)
        Assert.Contains("040=1", menuFile)
        Assert.Contains("095=0", menuFile)
        Dim sys As Byte() = U011(ws)
        Assert.Equal(1, sys(48))                    ' one station online
        Assert.Equal(255, sys(400 + 9))             ' security off: full rights
        Assert.Equal("SMP", Ascii(sys, 400 + 12, 3))
        Assert.True(menu.Menu_Maintain_Factor_Base.Enabled)
        ' Module 095's file was not created here, so its menu item stays off even with full
        ' rights.
        Assert.False(menu.Menu_Selfil_Maintenance.Enabled)
    End Sub

    <Fact>
    Public Sub StartWithSecurityOnSignsOnAndAudits()
        Dim ws As String = SecuredWorkstation()
        SignOn("RO", "READON")                      ' refused: the dialog stays open for the next try
        SignOn("RON", "WRONG1")
        SignOn("RON", "READON")
        Start(ws)
        Dim menu As MainMenu = Desktop()
        ' Only two boxes appear for the three tries, because the third try signs on.
        Assert.Equal({"User ID must be 3 characters.", "Invalid UserID and/or Password entered."}, messages)
        ' RON's level is 221, which is below the 238 set for Selfil Maintenance.
        Assert.False(menu.Menu_Selfil_Maintenance.Enabled)          ' needs 238
        Assert.False(menu.Menu_Global_Area_Recalculation.Enabled)   ' below 238: no GAR, Recap, Import
        Assert.False(menu.Menu_Univers_Recap.Enabled)
        Assert.False(menu.Menu_Import_Data.Enabled)
        Dim sys As Byte() = U011(ws)
        Assert.Equal(221, sys(600 + 9))             ' second station
        Assert.Equal("RON", Ascii(sys, 600 + 12, 3))
        Assert.Equal(2, sys(56))                    ' audit pointer: the first session record
        ' Closing the desktop signs the user off, which marks the session record in the audit
        ' file.
        menu.Close()
        Dim audit As Byte() = IO.File.ReadAllBytes(Data(ws) & "U089NA70.USR")
        Assert.Equal("RON", Ascii(audit, 58 + 12, 3))
        Assert.NotEqual(0, audit(58 + 6))           ' signed off
    End Sub

    <Fact>
    Public Sub SupportIdSignsOnAsAdministrator()
        Dim ws As String = SecuredWorkstation()
        ' The support user id with the support password signs on with rights 255, and the user is
        ' stored as "***".
        SignOn("@#$", Security.SupportPswd())
        Start(ws)
        Assert.True(Desktop().Menu_Global_Area_Recalculation.Enabled)
        Dim sys As Byte() = U011(ws)
        Assert.Equal(255, sys(600 + 9))
        Assert.Equal("***", Ascii(sys, 600 + 12, 3))
    End Sub

    <Fact>
    Public Sub ThreeWrongSignOnsCloseTheProgram()
        Dim ws As String = SecuredWorkstation()
        ' All three tries fail, so the Loader posts a Close instead of opening the desktop.
        For i As Integer = 1 To 3
            SignOn("RON", "WRONG" & i)
        Next
        Dim loader As Loader = Start(ws)
        System.Windows.Forms.Application.DoEvents()                      ' the Close that Load posted
        Assert.True(loader.IsDisposed)
        Assert.Empty(System.Windows.Forms.Application.OpenForms.OfType(Of MainMenu)())
        Assert.Equal(2, messages.Count)
        ' Even after a failed sign-on, the station count and the UNVLOCK.USR flag are cleared.
        Assert.Equal(0, U011(ws)(48))               ' station released
        Assert.Equal(0, IO.File.ReadAllBytes(Data(ws) & "UNVLOCK.USR")(1))
    End Sub

    <Fact>
    Public Sub ModuleOpensOnceAndIsMarkedAccessed()
        Dim ws As String = Workstation("401")
        Start(ws)
        Dim menu As MainMenu = Desktop()
        menu.Menu_Cross_Tabs.PerformClick()
        ' A second click must not open a second window; only one MDI child tagged Net401 may
        ' exist.
        menu.Menu_Cross_Tabs.PerformClick()         ' activates the open window
        Assert.Equal({"Net401"}, menu.MdiChildren.Select(Function(f) CStr(f.Tag)))
        Assert.Equal(1, U011(ws)(400 + 160 + 24))   ' module 401 accessed
        ' Close All is enabled only when the Windows menu opens; without ShowDropDown,
        ' PerformClick on the item would do nothing.
        menu.WindowsMenuItem.ShowDropDown()         ' Close All is enabled as the menu opens
        menu.CloseAllToolStripMenuItem.PerformClick()
        Assert.Empty(menu.MdiChildren)
    End Sub

    <Fact>
    Public Sub OptionsFixSelectionAndChangePassword()
        Dim ws As String = SecuredWorkstation()
        SignOn("RON", "READON")
        Start(ws)
        Dim menu As MainMenu = Desktop()
        ' First Options pass: fixes selection 0 and gives mismatched new passwords, so the
        ' password is kept and only the not-confirmed message appears.
        Reply(Of Options)(Sub(o)
                              o.RadioButtonFixedSelfil.Checked = True
                              o.ComboBoxSelfil.SelectedIndex = 0
                              o.TextBoxPasswd.Text = "READON"
                              o.TextBoxNewPasswd.Text = "NEWPAS"
                              o.TextBoxNewPasswd2.Text = "OTHER1"
                              o.OK_Button.PerformClick()
                          End Sub)
        ' OptionsDialog returns only after the dialog closes; the queued reply runs from that
        ' dialog's modal loop.
        menu.OptionsDialog()
        Assert.Equal(0, menu.SelfilSection)
        menu.SelfilSection = -1                     ' a module's choice no longer changes it
        Assert.Equal(0, menu.SelfilSection)
        Reply(Of Options)(Sub(o)
                              o.TextBoxPasswd.Text = "READON"
                              o.TextBoxNewPasswd.Text = "ABCD"
                              o.TextBoxNewPasswd2.Text = "ABCD"
                              o.OK_Button.PerformClick()
                          End Sub)
        menu.OptionsDialog()
        Assert.Equal({"The new password was not confirmed.", "User password has been changed."}, messages)
        Dim sec As New Security(New Routines With {.z_data_path = Data(ws)})
        Assert.True(sec.PasswordCheck("RON", "ABCD"))
        Assert.False(sec.PasswordCheck("RON", "ABCDON"))
    End Sub

    <Fact>
    Public Sub DailyPasswordChecksTheDaysSupportPassword()
        Start(Workstation())
        Dim menu As MainMenu = Desktop()
        Reply(Of DailyPass)(Sub(d)
                                d.TextBoxPasswd.Text = Security.SupportPswd()
                                d.OK_Button.PerformClick()
                            End Sub)
        ' True only for the day's support password; any other text gives False.
        Assert.True(menu.DailyPassword())
        Reply(Of DailyPass)(Sub(d)
                                d.TextBoxPasswd.Text = "WRONG1"
                                d.OK_Button.PerformClick()
                            End Sub)
        Assert.False(menu.DailyPassword())
    End Sub

    <Fact>
    Public Sub DataMaintenanceRunsOnceAndHoldsExit()
        Dim ws As String = Workstation("925")
        Start(ws)
        Dim menu As MainMenu = Desktop()
        menu.Menu_Data_Maintenance.PerformClick()
        ' Keeps the Data Maintenance process from MainMenu's private field so the test can end it
        ' later.
        Dim parcels As Process = CType(GetType(MainMenu).GetField("dmProc", Hidden).GetValue(menu), Process)
        ' While Parcels runs, this close is refused with a message and the desktop stays open.
        menu.Close()
        ' Opening another module is also refused while Data Maintenance runs, which gives the
        ' second message.
        menu.Menu_System_Administration.PerformClick()
        Assert.False(menu.IsDisposed)
        Assert.Empty(menu.MdiChildren)
        Assert.Equal(2, messages.Count)
        Assert.All(messages, Sub(m) Assert.StartsWith("Univers Data Maintenance is still active.", m))
        ' Waiting for the exit makes sure the process has ended before the final Close, which then
        ' succeeds.
        parcels.Kill()
        parcels.WaitForExit()
        menu.Close()
        Assert.True(menu.IsDisposed)
    End Sub

    <Fact>
    Public Sub ClosingTheDesktopCleansUpTheWorkstation()
        Dim ws As String = Workstation()
        Dim loader As Loader = Start(ws)
        Desktop().Close()
        ' Closing the desktop also disposes the Loader that opened it.
        Assert.True(loader.IsDisposed)
        ' The hand-off files are gone; the sample's own UNIVERS.INI and SketchViewer's vectors.001 stay.
        Assert.Equal({"UNIVERS.INI", "vectors.001"}, IO.Directory.GetFiles(ws).Select(Function(f) IO.Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
        Dim sys As Byte() = U011(ws)
        Assert.Equal(0, sys(48))
        ' Both station record areas (bytes 400 to 599) are cleared as the station leaves.
        Assert.All(sys.Skip(400).Take(200), Sub(b) Assert.Equal(0, b))
        Assert.Equal(0, IO.File.ReadAllBytes(Data(ws) & "UNVLOCK.USR")(0))
    End Sub

    <Fact>
    Public Sub RemoteSupportHandsItsUrlToTheBrowser()
        Start(Workstation())
        ' A stand-in for xdg-open first on PATH records the URL instead of opening a browser.
        Dim bin As String = TestData.NewFolder(), url As String = IO.Path.Combine(TestData.NewFolder(), "url")
        ' The script writes its arguments with a newline to the url file; the newline tells the
        ' poll below that the write is complete.
        IO.File.WriteAllText(IO.Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" > " & url & vbLf)
        ' The script has to be executable to be found through PATH on Unix.
        Process.Start("chmod", "+x " & IO.Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim path As String = Environment.GetEnvironmentVariable("PATH")
        ' The new folder goes first on PATH so this script is found before any other xdg-open. The
        ' Finally block restores PATH even if the click throws.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & path)
        Try
            Desktop().RemoteSupportToolStripMenuItem.PerformClick()
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        ' The browser is started as a separate process, so the file is polled up to 100 times at
        ' 100 ms steps, about 10 seconds.
        For i As Integer = 1 To 100
            If IO.File.Exists(url) AndAlso IO.File.ReadAllText(url).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("http://www.remote-help.example/gotoassist.html" & vbLf, IO.File.ReadAllText(url))
    End Sub
End Class
