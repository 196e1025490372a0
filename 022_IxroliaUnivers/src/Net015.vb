Public Class Net015
    Friend uv As Routines
    Private sec As Security
    Private AdminIsSignedOn As Boolean
    ''' <summary>
    ''' The order is significant: indexes 0 to 3 match the codes 204, 221, 238 and 255 used in Shown
    ''' and mapSecLevel.
    ''' </summary>
    Private SecLevels As String() = {"Public", "ReadOnly", "Normal", "Administrator"}
    Private _UserAddedRowIndex As Integer = -1
    Private _RowChanged As Boolean
    Public Sub New()
        uv = New Routines() ' <== Instantiate Utility Module

        InitializeComponent()
        ' Must follow InitializeComponent, because that is where the Access column is created.
        Access.Items.AddRange(SecLevels)
    End Sub

    Private Sub Net015_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim MsgText As String
        Dim Response As MsgBoxResult
        Dim sigOn As SignOnDialog
        Dim LSN_Pos As Integer
        Dim User_Name_Full As String
        Dim ts As String
        Dim P3 As String
        Dim PrmNam As String
        Dim cnt As Integer
        Dim fp As String
        Dim sysPar As String
        Dim pMsg As String
        Dim where As Integer
        Try
            uv.Issu = "7.60.66.1"
            fp = String.Concat(Application.StartupPath, "\")

            where = 20
            ' A UNIVERS.INI in the current directory takes precedence over the one next to the
            ' executable.
            If IO.File.Exists("UNIVERS.INI") Then
                PrmNam = "UNIVERS.INI"
            Else
                PrmNam = String.Concat(fp, "UNIVERS.INI")
            End If
            uv.z_exe_path = CStr(uv.GetIniFileParm(PrmNam, "GENERAL", "EXE_PATH"))
            If uv.z_exe_path = Nothing Then Throw New ApplicationException _
            ("Univers initialization data (EXE_PATH) not found.")
            ' EXE_PATH must equal the startup folder plus a trailing backslash, compared without
            ' regard to case.
            If UCase(fp) <> UCase(uv.z_exe_path) Then Throw New ApplicationException _
               ("Univers initialization data (EXE_PATH) is invalid.")
            If Len(fp) > 50 Then Throw New ApplicationException _
            ("EXE directory path cannot exceed 50 characters.")

            sysPar = String.Concat(uv.z_exe_path, "SYSTEM.INI")
            where = 30
            uv.z_rpt_version = CStr(uv.GetIniFileParm(sysPar, "SYSTEM", "VERSION"))
            If uv.z_rpt_version = Nothing Then Throw New ApplicationException _
            ("Univers initialization data (VERSION) not found.")
            If Microsoft.VisualBasic.Left(uv.z_rpt_version, 1) <> "7" Then Throw New ApplicationException _
               ("Univers initialization data (VERSION) is invalid.")
            ' Keeps the major digit and appends "0", so a version starting "7.6" gives "70".
            uv.z_ver = String.Concat(Microsoft.VisualBasic.Left(uv.z_rpt_version, 1), "0")

            where = 40
            uv.z_user = CStr(uv.GetIniFileParm(PrmNam, "GENERAL", "USER_EXT"))
            If uv.z_user = Nothing Then Throw New ApplicationException _
            ("Univers initialization data (USER_EXT) not found.")
            uv.z_user = UCase(uv.z_user)
            ' The extension must be a dot plus three characters, such as ".ABC".
            If Len(uv.z_user) <> 4 Then Throw New ApplicationException _
            ("Univers initialization data (USER_EXT) is invalid.")
            If Microsoft.VisualBasic.Left(uv.z_user, 1) <> "." Then Throw New ApplicationException _
               ("Univers initialization data (USER_EXT) is invalid.")

            where = 100
            For Each ReservedExt As String In {".BAK", ".BAT", ".BMP", ".COM", ".DAT", ".DDF", _
                                               ".DEF", ".DLL", ".EDT", ".ERR", ".EXE", ".EXP", _
                                               ".FMT", ".GIF", ".INI", ".JPG", ".LCK", ".MKD", _
                                               ".NDX", ".OLD", ".PRE", ".SAV", ".TMP", ".TXT"}
                If uv.z_user = ReservedExt Then _
                 Throw New ApplicationException("User extension specified is reserved for system use.")
            Next ReservedExt

            where = 110
            cnt = 0
            ' Counts digits in positions 2 to 4. Only an extension that is all digits, such as
            ' ".123", reaches 3 and is rejected; ".A12" passes.
            For i = 2 To 4
                If Mid(uv.z_user, i, 1) >= "0" And Mid(uv.z_user, i, 1) <= "9" Then cnt = cnt + 1
            Next i
            If cnt > 2 Then Throw New ApplicationException _
            ("User extension specified is reserved for system use.")

            where = 120
            uv.z_data_path = CStr(uv.GetIniFileParm(PrmNam, "GENERAL", "DATA_PATH"))
            If uv.z_data_path = Nothing Then Throw New ApplicationException _
            ("Univers initialization data (DATA_PATH) not found.")
            If Len(uv.z_data_path) > 50 Then Throw New ApplicationException _
            ("Data directory path cannot exceed 50 characters.")
            My.Application.Log.DefaultFileLogWriter.CustomLocation = String.Concat(uv.z_data_path, "\Logs")

            where = 130
            uv.z_user_name = CStr(uv.GetIniFileParm(PrmNam, "GENERAL", "USER_NAME"))
            If IO.File.Exists(uv.SysParName) Then
                where = 330
                ' The file uses 4-byte records. An empty file is closed before the throw, so the
                ' handle is not left open.
                FileOpen(1, uv.SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
                If LOF(1) = 0 Then
                    FileClose(1)
                    Throw New ApplicationException("System parameter file is corrupt.")
                End If
                LSN_Pos = 13
                User_Name_Full = Space(4)
                GetSys(LSN_Pos, User_Name_Full)
                FileClose()
                P3 = Mid(User_Name_Full, 3, 1)
                ' Any nonzero character in position 3 of the 4 bytes read means the data base is
                ' locked for modification, and this module must not start.
                If Asc(P3) > 0 Then
                    Throw New ApplicationException("System down for data base modification")
                End If
            End If


            where = 200
            ts = String.Concat(uv.z_data_path, "UNVLOCK", uv.z_user)
            LSN_Pos = Get_LSN(ts)
            ' Get_LSN returns 0 when no workstation number can be assigned.
            If LSN_Pos = 0 Then Throw New ApplicationException _
            ("Unable to assign next logical workstatation number.")
            uv.lsn = LSN_Pos
            uv.z_lsn = Str(LSN_Pos)
            ' Only the workstation given number 1 runs Clear_Index_Rtn.
            If LSN_Pos = 1 Then Clear_Index_Rtn(uv)
            SysParInit.ClearWorkStationParms(uv, True)
            ' Str adds a leading space, and Right keeps the last three digits. LSN 5 gives "
            ' 1005", then "005", then ".005", so the suffix is always three digits for numbers up
            ' to 999.
            uv.NetStation = String.Concat(".", Microsoft.VisualBasic.Right(Str(1000 + LSN_Pos), 3))

            'All set to do real work.
            where = 300
            uv.z_1 = -1
            uv.z_mod = 15

            where = 302
            uv.ModuleRevision(14, uv.Issu)
            where = 304
            uv.ActivityUpdate()

            where = 310
            ' Removes a leftover printer file for this station from the current directory.
            If Len(Dir("PRINTER" & uv.NetStation, FileAttribute.Normal)) <> 0 Then Kill("PRINTER" & uv.NetStation)

            where = 400

            where = 410
            If Microsoft.VisualBasic.Left(uv.z_rpt_version, 3) <> "7.6" Then
                Throw New ApplicationException("Wrong UNIVERS version for this module")
            End If

            sec = New Security(uv)

            where = 1000
            If sec.isLive Then
                ' everything here is ok
            Else
                Beep()
                MsgText = "              ***  W A R N I N G !  ***" & vbCrLf & vbCrLf & _
                    "You are about to initialize the security system. To this" & vbCrLf & _
                    "point, any one has been able to use Univers without the" & vbCrLf & _
                    "need for security clearance.  Once the security system is" & vbCrLf & _
                    "initialized, no access will be permitted without a password." & vbCrLf & vbCrLf & _
                    "         Are you sure you want to continue?"
                Response = MsgBox(MsgText, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                    "Univers Security Initialization")
                If Response = MsgBoxResult.No Then
                    ' Close is deferred with BeginInvoke so the form closes after Load has
                    ' returned, not inside it.
                    BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                    Exit Sub
                Else
                    sigOn = New SignOnDialog(True)
                    If sigOn.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        sec.Initialize(sigOn.UserID, sigOn.Passwd)
                        AdminIsSignedOn = True
                        ' The first-time path returns here, so adminLock, the retry loop and the
                        ' station sign-on write below are all skipped.
                        Exit Sub
                    Else
                        BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                        Exit Sub
                    End If
                End If
            End If

            where = 1100  ' security system is up and configured
            AdminIsSignedOn = False
            ' Only one administrator session may run at a time. Every exit after a successful lock
            ' must call adminRelease, as the failure paths below and FormClosing do.
            If Not sec.adminLock() Then
                MsgBox("Security Administration module already in use, please try again later.", _
                       MsgBoxStyle.Information, "Security Module In Use")
                BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                Exit Sub
            Else
                sigOn = New SignOnDialog(False)
                i = 0
                ' Cancelling the dialog ends the loop. Bad passwords and valid non-admin sign-ons
                ' both count toward the limit of 3 attempts.
                Do While (sigOn.ShowDialog() = Windows.Forms.DialogResult.OK)
                    If sec.PasswordCheck(sigOn.UserID, sigOn.Passwd, 0) Then
                        AdminIsSignedOn = sec.userIsAdmin
                        If Not AdminIsSignedOn Then
                            MsgBox("Security Administrator credentials required", MsgBoxStyle.Critical, "Sign On Failure")
                        End If
                    Else
                        MsgBox("Invalid UserID and/or Password entered.", _
                               MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Sign On Failure")
                    End If
                    i += 1
                    If Not AdminIsSignedOn And i = 3 Then
                        sec.adminRelease()
                        BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                        Exit Sub
                    End If
                    If AdminIsSignedOn Then Exit Do ' via while
                Loop
                ' Reached when the dialog was cancelled before an administrator signed on.
                If Not AdminIsSignedOn Then
                    sec.adminRelease()
                    BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                    Exit Sub
                End If
            End If

            FileOpen(11, uv.SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' Each workstation owns a 200-byte slot, found from its logical number. For lsn 1 the
            ' write lands at ((50 + 50) * 4) + 13 = 413, and for lsn 2 at 613. The value written
            ' is the 3-character user ID padded with LSet plus a Chr(0), so exactly 4 bytes.
            Dim pos As Integer = ((uv.lsn * 50) + 50) * 4 + 13
            FilePut(11, String.Concat(LSet(sigOn.UserID, 3), Chr(0)), pos)
            FileClose(11)

        Catch pChk As Exception
            MessageBox.Show(pChk.Message, "Security Initialization Exception", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            pMsg = String.Concat(vbTab, CStr(Now))
            My.Application.Log.WriteException(pChk, TraceEventType.Error, pMsg)
            ' FileClose with no arguments closes every file opened with FileOpen, whichever step
            ' failed.
            FileClose()
            System.Windows.Forms.Application.Exit()
        End Try
    End Sub

    Private Sub Net015_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The list is read from index 1 up to userCount. A user ID of three spaces marks an unused
        ' slot.
        Dim usrList As String()() = sec.userList()
        Dim priv As Integer

        For i As Integer = 1 To sec.userCount Step 1
            If usrList(i)(0) <> Space(3) Then ' screen out empties
                ' This mapping must stay the reverse of mapSecLevel. An unknown code is shown as
                ' Normal, and it is rewritten as Chr(238) if that row is later edited and saved.
                priv = Asc(usrList(i)(2))
                If priv = 255 Then ' privLevel Char 'ÿ'
                    usrList(i)(2) = SecLevels(3)
                ElseIf priv = 238 Then ' privLevel Char 'î'
                    usrList(i)(2) = SecLevels(2)
                ElseIf priv = 221 Then ' privLevel Char 'Ý'
                    usrList(i)(2) = SecLevels(1)
                ElseIf priv = 204 Then ' privLevel Char 'Ì'
                    usrList(i)(2) = SecLevels(0)
                Else
                    usrList(i)(2) = SecLevels(2) ' NORMAL user default
                End If
                DataGridView1.Rows.Add(usrList(i))
            End If
        Next

        ' Color the administrator line to stand out
        DataGridView1.Rows(0).Tag = "secAdmin"
        DataGridView1.Rows(0).DefaultCellStyle.BackColor = Color.LightGray

    End Sub

    Private Sub Net015_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If sec IsNot Nothing Then
            If sec.Changed Then
                Beep()
                Dim MsgText As String = "                 ***  W A R N I N G !  ***" & vbCrLf & vbCrLf &
                    "You have made changes to the security system which have" & vbCrLf &
                    "not yet been saved. Do you want to exit without saving?"
                Dim Response = MsgBox(MsgText, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                    "Security Changes Not Saved")

                ' Answering No keeps the form open, and the admin lock stays held.
                If Response = MsgBoxResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If sec.LockedByAdmin Then sec.adminRelease()
        End If

        ' Station parameters are cleared on every close, including when startup failed.
        ClearWorkStationParms(uv, False)
    End Sub

    Private Sub OpnSecPar()
        FileOpen(2, uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user, OpenMode.Random, _
                 OpenAccess.ReadWrite, OpenShare.Shared, 254)
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        sec.PutSecur(True)
        SaveToolStripMenuItem.Enabled = False
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub NewUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewUserToolStripMenuItem.Click
        ' NewRowIndex is -1 when adding rows has been turned off at the user limit.
        If DataGridView1.NewRowIndex > -1 Then
            DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.NewRowIndex).Cells(0)
            DataGridView1.BeginEdit(True)
        End If
    End Sub

    Private Sub DeleteUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteUserToolStripMenuItem.Click
        If DataGridView1.CurrentRow.Tag = "secAdmin" Then
            MsgBox("The security administrator cannot be deleted", MsgBoxStyle.Exclamation, "User Not Deleted")
        Else
            If DataGridView1.CurrentRow.Index <> DataGridView1.NewRowIndex Then
                ' A row the user has added but that has not yet passed addUser is only removed
                ' from the grid, because sec has no record of it.
                If DataGridView1.CurrentRow.Index <> _UserAddedRowIndex Then
                    If sec.deleteUser(DataGridView1.CurrentRow.Cells(0).Value) Then
                        SaveToolStripMenuItem.Enabled = True
                    Else
                        MsgBox("Delete Failure", MsgBoxStyle.Exclamation, "Unable to delete user: " & DataGridView1.CurrentRow.Cells(0).Value)
                        Exit Sub
                    End If
                End If
                DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
                ' Removing a row frees a place, so adding is allowed again after the 508-user
                ' limit.
                DataGridView1.AllowUserToAddRows = True
            End If
        End If
    End Sub

    Private Sub SetAccessLevelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAccessLevelsToolStripMenuItem.Click
        Dim modAccessDialog As ModuleList = New ModuleList(sec)
        Dim ModAccess As String

        If modAccessDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ModAccess = modAccessDialog.ModuleAccess
            ' Save is enabled only when the access string actually changed.
            If ModAccess <> sec.ModuleAccess Then
                sec.ModuleAccess = ModAccess
                SaveToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub

    Private Sub PrintAuditTrailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintAuditTrailToolStripMenuItem.Click
        Dim RptView As AuditReportViewer = New AuditReportViewer()
        RptView.Show()
    End Sub

    Private Sub ClearAuditTrailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAuditTrailToolStripMenuItem.Click
        Dim MsgText As String = "Clear all security audit history?"
        Dim Response = MsgBox(MsgText, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
            "Clear Audit Records")

        If Response = MsgBoxResult.Yes Then
            AuditLog.Reset(uv)
        End If
    End Sub

    Private Sub DataGridView1_DefaultValuesNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.DefaultValuesNeeded
        e.Row.Cells(2).Value = SecLevels(2) ' set the default user security level to NORMAL
    End Sub

    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        ' Once initials are set they cannot be edited, because they identify the user to sec.
        If DataGridView1.Rows(e.RowIndex).Cells(0).Value > "" Then
            DataGridView1.Rows(e.RowIndex).Cells(0).ReadOnly = True
        End If
        ' The administrator's access level is locked so that the admin cannot be demoted.
        If DataGridView1.Rows(e.RowIndex).Tag = "secAdmin" Then
            DataGridView1.Rows(e.RowIndex).Cells(2).ReadOnly = True
        End If
    End Sub

    Private Sub DataGridView1_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        If TypeOf e.Control Is TextBox Then
            Dim tb As TextBox = CType(e.Control, TextBox)
            ' User IDs and passwords are entered and stored in upper case only.
            tb.CharacterCasing = CharacterCasing.Upper
        End If
    End Sub

    Private Sub DataGridView1_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.ColumnIndex <> -1 AndAlso DataGridView1.Columns(e.ColumnIndex).Name = "Password" AndAlso Not e.Value Is Nothing Then
            ' Always five asterisks whatever the real length. Only the displayed text changes; the
            ' cell Value keeps the password.
            e.Value = New String("*"c, 5)
        End If
    End Sub

    Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        ' Records which row is new and not yet stored. Validation uses it to choose between
        ' addUser and updateUser, and -1 means no such row.
        _UserAddedRowIndex = DataGridView1.CurrentRow.Index
    End Sub

    Private Sub DataGridView1_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView1.CellValidating
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub
        ' An empty cell cancels the edit, but the initials checks below still run.
        If e.FormattedValue = Nothing Then
            Beep()
            e.Cancel = True
        End If

        ' Only the row being added is checked, since initials on existing rows are read-only.
        If e.RowIndex = _UserAddedRowIndex AndAlso e.ColumnIndex = 0 Then
            ' check validity and uniqueness user initials
            If Not Security.validateInitialis(e.FormattedValue) Then
                MsgBox("Invalid user initials entered, only A-Z are allowed.", _
                       MsgBoxStyle.Exclamation, "Invalid User Initials")
                e.Cancel = True
            End If
            If sec.findPosition(e.FormattedValue) > 0 Then
                MsgBox("This user already exists, duplicates are not allowed.", _
                       MsgBoxStyle.Exclamation, "User Already Exists")
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub DataGridView1_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.RowValidating
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then Exit Sub
        ' A row is not accepted without both initials and a password.
        If DataGridView1.Rows(e.RowIndex).Cells(0).Value Is Nothing Or DataGridView1.Rows(e.RowIndex).Cells(1).Value Is Nothing Then
            Beep()
            e.Cancel = True
            Exit Sub
        End If

        If e.RowIndex = _UserAddedRowIndex Then
            If sec.addUser(DataGridView1.CurrentRow.Cells(0).Value, _
                           DataGridView1.CurrentRow.Cells(1).Value, _
                           mapSecLevel(DataGridView1.CurrentRow.Cells(2).Value)) Then
                SaveToolStripMenuItem.Enabled = True
                ' From here the row counts as an existing user, so later edits go through
                ' updateUser.
                _UserAddedRowIndex = -1
            Else
                MsgBox("Update Failure", MsgBoxStyle.Exclamation, "Unable to add new user: " & DataGridView1.CurrentRow.Cells(0).Value)
                e.Cancel = True
                Exit Sub
            End If
            ' Rows.Count includes the blank new-row placeholder, so this trips once the 508th user
            ' has been committed. Turning off AllowUserToAddRows also makes NewRowIndex -1, which
            ' disables New User.
            If DataGridView1.Rows.Count > 508 Then
                MsgBox("Maximum number of users (508) reached." & vbCrLf & _
                       "Existing entries must be removed before more may be added", MsgBoxStyle.Information, "User Limit Reached")
                DataGridView1.AllowUserToAddRows = False
            End If
        ElseIf DataGridView1.IsCurrentRowDirty OrElse _RowChanged Then ' an existing row, not just entered, was modified
            If sec.updateUser(DataGridView1.CurrentRow.Cells(0).Value, _
                           DataGridView1.CurrentRow.Cells(1).Value, _
                           mapSecLevel(DataGridView1.CurrentRow.Cells(2).Value)) Then
                SaveToolStripMenuItem.Enabled = True
            Else
                MsgBox("Update Failure", MsgBoxStyle.Exclamation, "Unable to update user: " & DataGridView1.CurrentRow.Cells(0).Value)
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises no RowValidating, raises UserAddedRow at other moments than .NET, and its
    ''' IsCurrentRowDirty is only the current cell's, already committed when the row is left. There the row being
    ''' edited counts as added while sec does not hold its initials, and RowLeave runs RowValidating for a row
    ''' whose cells changed.
    ''' </summary>
    Private ReadOnly OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Private Sub DataGridView1_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView1.CellBeginEdit
        If OnMono Then _UserAddedRowIndex = If(sec.findPosition(DataGridView1.Rows(e.RowIndex).Cells(0).Value) = 0, e.RowIndex, -1)
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        _RowChanged = True
    End Sub

    Private Sub DataGridView1_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowLeave
        If _RowChanged AndAlso OnMono Then
            DataGridView1_RowValidating(sender, New DataGridViewCellCancelEventArgs(e.ColumnIndex, e.RowIndex))
        End If
        _RowChanged = False
    End Sub

    ''' <summary>
    ''' Any text that does not match a level falls back to Normal, Chr(238).
    ''' </summary>
    Private Function mapSecLevel(ByVal userlvl As String) As String
        Dim privLevel As String = Chr(238) ' default NORMAL user level
        Select Case userlvl
            Case SecLevels(3)
                privLevel = Chr(255)
            Case SecLevels(2)
                privLevel = Chr(238)
            Case SecLevels(1)
                privLevel = Chr(221)
            Case SecLevels(0)
                privLevel = Chr(204)
        End Select

        Return privLevel
    End Function
End Class
