''' <summary>
''' Main MDI menu window that gates each menu entry by per-user rights read from the system
''' parameter file, opens each module form through a loader delegate, and supervises one external
''' data maintenance process. Module forms are created by the delegate from a string tag, kept in
''' formList under that tag, and reused while still open as MDI children; a closed one is dropped
''' and rebuilt on the next click. The running maintenance process blocks closing the menu and
''' opening System Administration. Option changes made in the Options dialog decide whether
''' SelfilSection accepts new values.
''' </summary>
Public Class MainMenu
    ''' <summary>
    ''' Shared routines object from the constructor; it supplies paths, the user's slot number,
    ''' security settings and activity logging.
    ''' </summary>
    Dim uv As Routines
    Dim UniversLoader As Form
    Dim formLoader As Routines.loadForm
    ''' <summary>
    ''' Module forms keyed by their tag string; an entry can outlive its form, so loadUniversModule
    ''' checks the open MDI children before trusting it.
    ''' </summary>
    Public formList As New Collection
    Public Event MinimizeStateChange(ByVal state As FormWindowState)
    Public Event SelfilUpdated()
    Dim dmProc As Process
    ''' <summary>
    ''' Zero means the maintenance executable has never been started from this menu; afterwards it
    ''' holds the last started process ID and dmProc is valid.
    ''' </summary>
    Dim dmProcID As Integer = 0
    ''' <summary>
    ''' Set when the window is minimized, so only a real restore, not an ordinary resize, raises the
    ''' event and reshows the owned forms.
    ''' </summary>
    Dim WindowMinimized As Boolean = False
    Dim selectedSeFil As Integer = -1
    ''' <summary>
    ''' When False the setter of SelfilSection ignores writes, so the selection fixed in the Options
    ''' dialog stays in force.
    ''' </summary>
    Dim alwaysUseLastSelfil As Boolean = True

    Public Property SelfilSection() As Integer
        Get
            Return selectedSeFil
        End Get
        Set(ByVal value As Integer)
            ' Writes are dropped silently rather than rejected, so callers cannot tell whether
            ' their value was kept.
            If alwaysUseLastSelfil Then
                selectedSeFil = value
            End If
        End Set
    End Property

    Public ReadOnly Property menuStrip() As System.Windows.Forms.MenuStrip
        Get
            Return MenuStrip1
        End Get
    End Property

    Public Sub New(ByVal Loader As Form, ByVal rtn As Routines, ByVal formLoadDelegate As Routines.loadForm)
        MyBase.New()

        InitializeComponent()

        uv = rtn
        UniversLoader = Loader
        formLoader = formLoadDelegate

        ' Routes the application's default file log into the Logs folder under the data path, with
        ' a fixed base file name, before any other code can write to the log.
        My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
        My.Application.Log.DefaultFileLogWriter.BaseFileName = "Univers Menu"
    End Sub

    Private Sub MainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Bounds of 33 give 34 bytes, indexes 0 to 33, one rights flag per byte; a zero byte
        ' disables the matching menu entry.
        Dim SecurArray(33) As Byte
        FileOpen(1, uv.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
        ' Each user slot owns a block in the file found from lsn; for lsn = 2 the read starts at
        ' ((2 * 50 + 50) * 4) + 121 = 721, a 1-based byte position in binary mode.
        FileGet(1, SecurArray, ((uv.lsn * 50 + 50) * 4) + 121)
        FileClose(1)

        If SecurArray(0) = 0 Then Menu_Maintain_Factor_Base.Enabled = False ' Factor Manipulation
        If SecurArray(5) = 0 Then Menu_Selfil_Maintenance.Enabled = False ' Selfil Maintenance
        If SecurArray(6) = 0 Then Menu_Quick_Data_Display_Maintenance.Enabled = False ' Quick Data
        If SecurArray(7) = 0 Then Menu_Quick_Print.Enabled = False ' Quick Print
        If SecurArray(8) = 0 Then Menu_Report_Generator.Enabled = False ' Report Generator
        If SecurArray(9) = 0 Then Menu_Two_Factor_Comparison.Enabled = False ' Two Factor Comparison
        If SecurArray(10) = 0 Then Menu_Static_Index_Creation.Enabled = False ' Static Index Definitions
        If SecurArray(13) = 0 Then Menu_Execute_Value_Procedure.Enabled = False ' Execute Value Procedure
        If SecurArray(14) = 0 Then Menu_Maintain_Value_Table.Enabled = False ' Manintainging raw values for factors
        If SecurArray(15) = 0 Then Menu_Maintain_Value_Procedure.Enabled = False ' Maintain Value Procedure
        If SecurArray(16) = 0 Then Menu_Market_Valuation_Extract.Enabled = False ' Market Valuation Extract
        If SecurArray(21) = 0 Then Menu_Comparable_Sales.Enabled = False
        If SecurArray(24) = 0 Then Menu_Cross_Tabs.Enabled = False ' Cross Tabulation
        If SecurArray(26) = 0 Then Menu_Sales_Ratio_Report.Enabled = False
        If SecurArray(29) = 0 Then Menu_Import_Data.Enabled = False ' Import Univers Data
        If SecurArray(30) = 0 Then Menu_Export_Data.Enabled = False ' Export Univers Data
        If SecurArray(32) = 0 Then Menu_System_Administration.Enabled = False ' System Administration

        ' When security is on and user_rw is below 238, these three entries are disabled even if
        ' the user's rights bytes allow them; Import Data can thus be turned off by either test.
        If uv.security_is_on And uv.user_rw < 238 Then
            Menu_Global_Area_Recalculation.Enabled = False
            Menu_Univers_Recap.Enabled = False
            Menu_Import_Data.Enabled = False
        End If
        ' Setting TopMost and clearing it at once brings the menu to the front without pinning it
        ' above other windows.
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    Private Sub MainMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing is refused only while a maintenance process started here is still running; in
        ' every other case the loader form is closed along with the menu.
        If dmProcID > 0 Then
            If dmProc.HasExited Then
                UniversLoader.Close()
            Else
                MsgBox("Univers Data Maintenance is still active. Please complete and exit" & vbNewLine & _
                       "all Data Maintenance activity before closing the Univers Desktop.", MsgBoxStyle.Exclamation, "Data Maintenance Still Active")
                ' Cancelling the close keeps the menu open so the running maintenance process is
                ' not left without its desktop.
                e.Cancel = True
            End If
        Else
            UniversLoader.Close()
        End If
    End Sub

    Private Sub OptionsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsMenuItem.Click
        OptionsDialog()
    End Sub
    Public Sub OptionsDialog()
        Dim Options As New Options(Me, uv)
        If Options.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The selection from the dialog is stored only when the option is off, because with it
            ' on SelfilSection keeps tracking the latest value set.
            Me.alwaysUseLastSelfil = Options.AlwaysUseLastSelfil
            If Not Me.alwaysUseLastSelfil Then Me.selectedSeFil = Options.SelfilSelection
            ' The password change is attempted only when the current password box is filled in;
            ' otherwise the dialog's other settings are applied alone.
            If Options.TextBoxPasswd.Text.Length > 0 Then
                ChangePassword(Options.TextBoxPasswd.Text, Options.TextBoxNewPasswd.Text, Options.TextBoxNewPasswd2.Text)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order: current password, then a non-empty new password, then a matching
    ''' confirmation, and only then is the change written; each failure shows its own message and
    ''' leaves the password unchanged.
    ''' </summary>
    Private Sub ChangePassword(ByVal oldpswd As String, ByVal newpswd1 As String, ByVal newpswd2 As String)
        Dim securityObject As New Security(uv)

        If Not securityObject.PasswordCheck(uv.userID, oldpswd, 0) Then
            MsgBox("Current password was not correct.", MsgBoxStyle.Exclamation, "Password Not Changed")
        Else
            If newpswd1.Length = 0 Then
                MsgBox("New password was not specified.", MsgBoxStyle.Information, "Password Not Changed")
            Else
                If newpswd1 = newpswd2 Then
                    If securityObject.changePassword(uv.userID, newpswd1) Then
                        MsgBox("User password has been changed.", MsgBoxStyle.Information, "Password Changed")
                    Else
                        MsgBox("Unable to change user password!", MsgBoxStyle.Critical, "Password Not Changed")
                    End If
                Else
                    MsgBox("The new password was not confirmed.", MsgBoxStyle.Exclamation, "Password Not Changed")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns False when the dialog is cancelled; otherwise the result of the password check on
    ''' the entered text with a blank three-space user ID and mode -2.
    ''' </summary>
    Public Function DailyPassword() As Boolean
        Dim retValue As Boolean = False
        Dim securityObject As New Security(uv)

        Dim dailyPassDialog As New DailyPass()
        If dailyPassDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            retValue = securityObject.PasswordCheck(Space(3), dailyPassDialog.Passwd, -2)
        End If
        Return retValue
    End Function
    Private Sub Menu_Data_Maintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Data_Maintenance.Click
        'inhibit the processing of univers_dm until we close it - and eliminate immediate re-entrant problems
        If dmProcID = 0 Then
            ' The executable is looked up directly under z_exe_path, so that path must already end
            ' with a separator.
            dmProc = Process.Start(uv.z_exe_path & "Parcels.exe")
            dmProcID = dmProc.Id

            ' set menu flag that PARCELS is running
            If uv.security_is_on Then
                Dim fileNo As Integer
                fileNo = FreeFile()
                FileOpen(fileNo, uv.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
                ' When security is on, a byte of 1 is written as a running flag into the user's
                ' block; for lsn = 2 that is position (150 * 4) + 163 = 763, 42 bytes past where
                ' the rights read starts.
                FilePut(fileNo, CByte(1), (uv.lsn * 50 + 50) * 4 + 163)
                FileClose(fileNo)
            End If
        Else
            ' After the earlier process exits the program is started again; while it runs, a
            ' further click only brings its window forward instead of starting a second copy.
            If dmProc.HasExited Then
                dmProc = Process.Start(uv.z_exe_path & "Parcels.exe")
                dmProcID = dmProc.Id
            Else
                AppActivate(dmProcID)
            End If
        End If
        uv.ActivityUpdate()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim AboutUnivers As New AboutBox()
        AboutUnivers.ShowDialog(Me)
    End Sub
    Public Sub SelfilUpdateEvent()
        RaiseEvent SelfilUpdated()
    End Sub

    Private Sub WindowsMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles WindowsMenuItem.DropDownOpening
        ' Close All is available only while at least one MDI child is open.
        If Me.MdiChildren.Length > 0 Then
            Me.CloseAllToolStripMenuItem.Enabled = True
        Else
            Me.CloseAllToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Children are closed from the last index down, because each close shrinks MdiChildren and
        ' a forward loop would skip forms.
        For i As Integer = Me.MdiChildren.Length - 1 To 0 Step -1
            Me.MdiChildren(i).Close()
        Next
    End Sub

    Private Sub HomeForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Minimizing hides every owned form and restoring shows them again, with
        ' MinimizeStateChange raised in both cases so listeners can follow the window state.
        If Me.WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            RaiseEvent MinimizeStateChange(Me.WindowState)
            For i As Integer = 0 To Me.OwnedForms.Length - 1
                Me.OwnedForms(i).Hide()
            Next
        Else
            If WindowMinimized Then
                RaiseEvent MinimizeStateChange(Me.WindowState)
                For i As Integer = 0 To Me.OwnedForms.Length - 1
                    Me.OwnedForms(i).Show()
                Next
                WindowMinimized = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when no open MDI child carries the given tag, so a form that has been closed
    ''' counts as not opened even if formList still holds it.
    ''' </summary>
    Private Function moduleNotOpened(ByVal moduleTag As String) As Boolean
        For c As Integer = 0 To Me.MdiChildren.Length - 1
            If Me.MdiChildren(c).Tag = moduleTag Then
                Return Not True
            End If
        Next
        Return Not False
    End Function
    Private Sub loadUniversModule(ByVal formTag As String)
        Dim formReference As Form

        Dim moduleLoaded As Boolean = False
        ' A stale entry whose form is no longer an MDI child is removed first, because
        ' Collection.Add with a key already present would throw.
        If Me.formList.Contains(formTag) Then
            If moduleNotOpened(formTag) Then
                moduleLoaded = Not True
                Me.formList.Remove(formTag)
            Else
                moduleLoaded = True
                formReference = CType(formList(formTag), Form)
                formReference.Activate()
            End If
        End If

        ' form is not yet created & loaded
        If moduleLoaded = False Then
            ' The delegate builds a new form for the tag; it is stored under that tag and shown as
            ' a child of this window, so a later click reuses it while it stays open.
            formReference = formLoader.Invoke(formTag)
            Me.formList.Add(formReference, formTag)
            formReference.MdiParent = Me
            formReference.Show()
        End If
        ' Activity is recorded whether the module was newly created or only activated.
        uv.ActivityUpdate()
    End Sub
    Private Sub Menu_Global_Area_Recalculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Global_Area_Recalculation.Click
        loadUniversModule("GAR")
    End Sub
    Private Sub Menu_Univers_Recap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Univers_Recap.Click
        loadUniversModule("Recap")
    End Sub
    Private Sub Menu_Maintain_Factor_Base_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Maintain_Factor_Base.Click
        loadUniversModule("Net020")
    End Sub
    Private Sub Menu_Selfil_Maintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Selfil_Maintenance.Click
        loadUniversModule("Net095")
    End Sub
    Private Sub Menu_Quick_Data_Display_Maintenance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Quick_Data_Display_Maintenance.Click
        loadUniversModule("Net111")
    End Sub
    Private Sub Menu_Quick_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Quick_Print.Click
        loadUniversModule("Net121")
    End Sub
    Private Sub Menu_Report_Generator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Report_Generator.Click
        loadUniversModule("Net133")
    End Sub
    Private Sub Menu_Two_Factor_Comparison_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Two_Factor_Comparison.Click
        loadUniversModule("Net139")
    End Sub
    Private Sub Menu_Static_Index_Creation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Static_Index_Creation.Click
        loadUniversModule("Net155")
    End Sub
    Private Sub Menu_Execute_Value_Procedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Execute_Value_Procedure.Click
        loadUniversModule("Net201")
    End Sub
    Private Sub Menu_Maintain_Value_Table_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Maintain_Value_Table.Click
        loadUniversModule("Net202")
    End Sub
    Private Sub Menu_Maintain_Value_Procedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Maintain_Value_Procedure.Click
        ' If a form tagged Net203edit is open it is activated from formList instead, so a second
        ' procedure window is not opened on top of the edit.
        If moduleNotOpened("Net203edit") Then
            loadUniversModule("Net203")
        Else
            CType(formList("Net203edit"), Form).Activate()
        End If
    End Sub
    Private Sub Menu_Market_Valuation_Extract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Market_Valuation_Extract.Click
        loadUniversModule("Net232")
    End Sub
    Private Sub Menu_Comparable_Sales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Comparable_Sales.Click
        loadUniversModule("Net241")
    End Sub
    Private Sub QUANELINMarketValuationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUANELINMarketValuationToolStripMenuItem.Click
        loadUniversModule("Net243")
    End Sub
    Private Sub Menu_Cross_Tabs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Cross_Tabs.Click
        loadUniversModule("Net401")
    End Sub
    Private Sub Menu_Sales_Ratio_Report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Sales_Ratio_Report.Click
        loadUniversModule("Net471")
    End Sub
    Private Sub Menu_Import_Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Import_Data.Click
        loadUniversModule("Net811")
    End Sub
    Private Sub Menu_Export_Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Export_Data.Click
        loadUniversModule("Net812")
    End Sub
    Private Sub Menu_System_Administration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_System_Administration.Click
        ' System Administration stays closed while a maintenance process started from this menu is
        ' still running.
        If dmProcID > 0 Then
            If Not dmProc.HasExited Then
                MsgBox("Univers Data Maintenance is still active. Please complete and exit" & vbNewLine & _
                       "all Data Maintenance activity before opening System Administration module.", MsgBoxStyle.Exclamation, "Data Maintenance Still Active")
                Exit Sub
            End If
        End If
        loadUniversModule("Net925")
    End Sub
    Public Sub loadMunisUpdate()
        loadUniversModule("MunisUpd")
    End Sub

    Private Sub RemoteSupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteSupportToolStripMenuItem.Click
        Try
            Dim tmp, supportURL As String

            ' The jurisdiction name from the system INI decides which support page is opened; an
            ' empty value falls back to a general page.
            tmp = uv.GetIniFileParm(uv.system_ini_path, "SYSTEM", "G2A_JURISDICTION")
            If Len(tmp) Then
                For i As Integer = 1 To Len(tmp)
                    ' Spaces become plus signs so the name can sit in the URL query string; other
                    ' characters are passed through unchanged.
                    If Mid(tmp, i, 1) = " " Then Mid(tmp, i, 1) = "+"
                Next
                supportURL = "https://broker.gotoassist.com/h/YOUR_PORTAL?Portal=YOUR_PORTAL&Target=he%2FqueryPost.flow&Template=ds%2FonlineExperts.tmpl&JavaScript=true&Form=YOUR_FORM_ID&Question=Start+Session&Audience=ie&Name_Full=&Email=&CustomField1="
                supportURL = supportURL & tmp & "&ExpertKeys=-1"
            Else
                supportURL = "http://www.remote-help.example/gotoassist.html"
            End If
            ' Mono hands no URL to the desktop's browser itself; on Linux xdg-open does.
            If Environment.OSVersion.Platform = PlatformID.Unix Then System.Diagnostics.Process.Start("xdg-open", supportURL) Else System.Diagnostics.Process.Start(supportURL)
        Catch ex As Exception
            ' Any failure to read the setting or start the browser is only logged with a
            ' timestamp; the user sees no message.
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Univers Support Link activation failed." & vbTab & FormatDateTime(Now, DateFormat.GeneralDate))
        End Try
    End Sub

End Class
