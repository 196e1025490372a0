' Starts a workstation session. Load reads UNIVERS.INI, gets a logical workstation number, signs
' the user on, and writes the link, control and menu files plus access bytes into the shared U011
' file. It then opens MainMenu, or starts Parcels.exe in public mode. The number lsn names the
' U000Nnnn and MENUnnn.INI files and sets the offsets of this workstation's region in U011, so it
' must exist before any file step. LoadActiveModules writes module bytes that Create_Menu_File
' reads back, and MainMenu builds module forms through the formLoader delegate. Closing this form
' runs Final_Close_Rtn outside public mode.
Imports System.IO

Public Class Loader

#Region " Globals "

    ''' <summary>
    ''' Shared Routines object that carries paths, user, lsn and module tables; formLoadRoutine
    ''' passes it to every module form it builds.
    ''' </summary>
    Friend uv As Routines

    ''' <summary>
    ''' Load writes progress text to this from its first step onward, so it has to be assigned
    ''' before the form loads; nothing in this class creates it.
    ''' </summary>
    Friend splash As SplashScreen

    ''' <summary>
    ''' Created in Load; it is still Nothing if Load fails before that point, which Final_Close_Rtn
    ''' tests for.
    ''' </summary>
    Friend sec As Security

    ''' <summary>
    ''' Stays Nothing in public mode or when Load stops early; Loader_Shown tests for that.
    ''' </summary>
    Dim UniversMenu As MainMenu

    'form loader routine
    Dim formLoader As Routines.loadForm

    ''' <summary>
    ''' Captured when the instance is built; UNIVERS.INI is read from here, and the link, control,
    ''' menu and work files are created in and deleted from here.
    ''' </summary>
    Dim MyPath As String = CurDir()
    Dim exe_path As String

    Dim next_exe As String

    Dim data_path As String

    Dim user_name As String
    Dim init_upper_case As String
    Dim system_type As String
    Dim module_number_display As String
    Dim public_string As String
    Dim exit_string As String
    ''' <summary>
    ''' Logical workstation number from Get_LSN. It selects this workstation's region in U011, which
    ''' moves 200 bytes per number, because both (lsn*50+50)*4 and lsn*50 four-byte records grow by
    ''' 200 for each step of lsn.
    ''' </summary>
    Dim lsn As Integer
    Dim unvlock_pathfile As String
    Dim u011_pathfile As String
    Dim uvguilnk_pathfile As String
    Dim u000n_pathfile As String
    Dim u000v000_pathfile As String
    Dim univers_control_pathfile As String
    Dim univers_name_pathfile As String
    Dim exe_ok As Boolean

    ''' <summary>
    ''' Set by Create_Menu_File and deleted by Final_Close_Rtn; if Load failed before it was set,
    ''' File.Exists on Nothing returns False and nothing is deleted.
    ''' </summary>
    Dim menu_pathfile As String

    Dim tabsheet As String
    Dim module_string As String
    Dim mod40 As String

    Dim pervasive_path As String

    Dim R As Integer
    ''' <summary>
    ''' Four-character buffer; Load fills it with four Chr(1) and writes it to U011 as one four-byte
    ''' record.
    ''' </summary>
    Dim SysBuf As String = Space(4)
    Dim OldBuf As String
    ''' <summary>
    ''' Holds the latest PPNUnlock result in Final_Close_Rtn.
    ''' </summary>
    Dim ErrCode As Integer

#End Region

    ''' <summary>
    ''' Only wires objects; every file and security step waits for Load. formLoader is the delegate
    ''' MainMenu later calls with a module tag to get a form back.
    ''' </summary>
    Public Sub New()

        'initializes the form objects 
        InitializeComponent()

        'creates a new univers-dot-net routine instance
        uv = New Routines()

        'assigns the form loading routine for the MainMenu form
        formLoader = New Routines.loadForm(AddressOf formLoadRoutine)

    End Sub

#Region "Univers Load Routine"

    '*****************************************************************************
    '       SUB    : Univers_Load                                             
    '       PURPOSE: Univers initialization routines
    '*****************************************************************************
    Private Sub Univers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim I As Integer
        Dim temp_user_initials As String
        Dim sign_on As SignOnDialog
        Dim sign_on_attempt As Integer
        Dim rc As Boolean

        ' Declares for Sub Temp_File_Delete_Rtn()                  
        Dim klick As String
        Dim filename As String


        ' Any exception from here on reaches the Catch at the end, which posts Close, so
        ' Univers_Closing then runs Final_Close_Rtn on whatever was created so far.
        Try

            'initialize environmental variables from univers.ini
            splash.StatusText = "Reading from UNIVERS.INI"

            exe_path = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "EXE_PATH")
            ' In VB a String compared with vbNullString is True for both Nothing and "", so an
            ' empty EXE_PATH entry is treated like a missing one.
            If exe_path = vbNullString Then
                data_path = Nothing
                Throw New ApplicationException("Cant find EXE_PATH in Univers.ini file " & MyPath & "\UNIVERS.INI")
            End If
            ' Adds a trailing backslash so file names can be appended directly: "C:\UV" becomes
            ' "C:\UV\", while "C:\UV\" is left unchanged.
            I = exe_path.Length
            If Mid(exe_path, I, 1) <> "\" Then
                exe_path = exe_path & "\"
            End If
            data_path = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "DATA_PATH")
            If data_path = vbNullString Then
                Throw New ApplicationException("Cant find DATA_PATH in Univers.ini file: " & MyPath & "\UNIVERS.INI")
            End If
            I = data_path.Length
            If Mid(data_path, I, 1) <> "\" Then
                data_path = data_path & "\"
            End If
            user_name = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "USER_NAME")
            ' INIT_UPPER_CASE, SYSTEM_TYPE and MODULE_NUMBER_DISPLAY are only passed on through
            ' the UVGUILNK file; PUBLIC also chooses the public path at the end of Load and skips
            ' cleanup in Univers_Closing.
            init_upper_case = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "INIT_UPPER_CASE")
            If init_upper_case = vbNullString Then
                init_upper_case = "YES"
            End If
            system_type = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "SYSTEM_TYPE")
            If system_type = vbNullString Then
                system_type = "GUI"
            End If
            module_number_display = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "MODULE_NUMBER_DISPLAY")
            If module_number_display = vbNullString Then
                module_number_display = "NO"
            End If
            public_string = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "PUBLIC")
            If public_string = vbNullString Then
                public_string = "NO"
            End If

            exit_string = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "EXIT_PASSWORD")
            If exit_string = vbNullString Then
                exit_string = ""
            End If

            'copy path information to the routine object for subsequent use
            uv.z_exe_path = exe_path
            uv.z_data_path = data_path
            uv.z_user_name = user_name

            ' Set once DATA_PATH is known, so exceptions logged after this go to daily Univers76
            ' log files under the data path.
            My.Application.Log.DefaultFileLogWriter.CustomLocation = data_path & "\Logs"
            My.Application.Log.DefaultFileLogWriter.LogFileCreationSchedule = Logging.LogFileCreationScheduleOption.Daily
            My.Application.Log.DefaultFileLogWriter.BaseFileName = "Univers76"

            'assign logical workstation number
            splash.StatusText = "Assign logical workstation number"
            unvlock_pathfile = data_path & "UNVLOCK" & uv.z_user
            ' Get_LSN returns 0 when no number can be assigned. That is fatal here, because the
            ' U000N and menu file names and every U011 offset below depend on lsn.
            lsn = SysParInit.Get_LSN(unvlock_pathfile)
            If lsn = 0 Then
                Throw New ApplicationException("Unable to assign next logical workstatation number.")
            End If
            uv.lsn = lsn

            ' Str puts a leading space before a positive number, so lsn 2 gives " 2" here, while
            ' NetStation becomes ".002".
            uv.z_lsn = Str(lsn)
            uv.NetStation = "." & lsn.ToString("000")

            'set parameters
            tabsheet = "1"
            ' Fixed values that only reach other programs through the lines written in
            ' Create_UVGUILNK_File.
            module_string = "040"
            mod40 = "1"
            pervasive_path = ""

            'assigning file paths for Univers files
            u011_pathfile = uv.SysParName
            ' Example: MyPath "C:\WS" and lsn 7 give "C:\WS\U000N007".
            u000n_pathfile = MyPath & "\U000N" & Format(lsn, "000")
            u000v000_pathfile = MyPath & "\U000V000"
            uvguilnk_pathfile = MyPath & "\UVGUILNK"

            'clear all record locks if workstation 1 is logging in
            If lsn = 1 Then
                splash.StatusText = "Clearing all locks..."
                SysParInit.Clear_Index_Rtn(uv)
            End If

            'this code is to ensure the clt parameters in U011 are all blanked out. Ref. bug 19150
            splash.StatusText = "Clearing workstation parameters"
            ' Called with True only here; every exit path (cancelled or failed sign-on,
            ' Final_Close_Rtn) calls it with False.
            SysParInit.ClearWorkStationParms(uv, True)

            'get user initials from Univers.ini file. If GUI form is populated and validated, then use those values instead.
            temp_user_initials = Space(3)

            'determine if univers security is activated
            sec = New Security(uv)
            ' In secure mode the initials come from the sign-on dialog; otherwise they come from
            ' USER_INITIALS in UNIVERS.INI.
            If sec.isLive Then

                splash.StatusText = "Univers security is active, please sign on"
                rc = False
                sign_on_attempt = 0

                'invoke UI to get password from user
                sign_on = New SignOnDialog()
                ' The loop ends only when PasswordCheck passes; Cancel or a third failure leave
                ' Load directly. Close is posted with BeginInvoke so that it runs after Load
                ' returns, not inside it.
                Do
                    If (sign_on.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                        If sec.PasswordCheck(sign_on.UserID, sign_on.Passwd, 0) Then
                            rc = True
                            temp_user_initials = sign_on.UserID
                        Else
                            sign_on_attempt = sign_on_attempt + 1
                            ' Only failed checks are counted. Failures 1 and 2 show the message
                            ' box and reopen the dialog; the third failure clears the workstation
                            ' parameters and closes without a message.
                            If sign_on_attempt = 3 Then
                                SysParInit.ClearWorkStationParms(uv, False)
                                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                                Exit Sub
                            End If

                            MsgBox("Invalid UserID and/or Password entered.", vbExclamation + vbOKOnly, "Sign On Failure")
                        End If

                    Else
                        'userid and password not entered. Exit.
                        SysParInit.ClearWorkStationParms(uv, False)
                        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                        Exit Sub
                    End If

                Loop Until rc = True

                splash.StatusText = "Processing Sign-On for user: " & temp_user_initials

                'process the sign-on
                uv.Setup_Security(sec, temp_user_initials)

                'assign audit log record
                AuditLog.assignAuditRec(uv)

            Else
                temp_user_initials = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "USER_INITIALS")
                If temp_user_initials = vbNullString Then
                    temp_user_initials = "   "
                End If
                ' Forces the initials to exactly three upper-case characters by padding and
                ' cutting: "ab" gives "AB " and "jsmith" gives "JSM".
                temp_user_initials = Strings.Left(UCase(temp_user_initials) & "   ", 3)
                'process the sign-on without any security checks - will assume all modules were initialized
                uv.Setup_Security(sec, temp_user_initials)
            End If

            'sets up module access
            splash.StatusText = "Setting module access rights for user"
            ' Must run before Create_Menu_File, which reads back the access bytes this writes into
            ' U011.
            Call LoadActiveModules()

            'create univers GUI file to pass initialization information
            splash.StatusText = "Creating UVGUILNK"
            ' Must run before Create_U000N_File, because it sets uv.z_rpt_version, which the U000N
            ' file writes. It also needs uv.z_security, so it runs after Setup_Security.
            Create_UVGUILNK_File() ' Create UVGUILNK File

            'create control file to create a new logical workstation control number
            splash.StatusText = "Creating U000V000"
            Create_U000V000_File() ' Create U000V000 File
            splash.StatusText = "Creating U000Nlsn"
            Create_U000N_File() ' Create U000N File

            'create menu files according to security settings U011C & U011F
            splash.StatusText = "Setting menu access"
            Create_Menu_File()   'Creates New Menu Files

            'setting retrieve mode parameter to 'not retrieved' for all 50 clt's
            Call OpnSysPar()

            ' OpnSysPar opened U011 as file 1 with four-byte random records, and
            ' StringIsFixedLength True writes the four bytes without a length prefix. For lsn 2
            ' this is record 179, which starts at byte (179-1)*4+1 = 713.
            SysBuf = StrDup(4, Chr(1))
            FilePut(1, SysBuf, lsn * 50 + 79, True)

            FileClose(1)

            'clears out all work files corresponding to this workstation if they already exist.
            splash.StatusText = "Clearing work files"
            ' GetFiles returns full paths of matches directly in MyPath, not in subfolders; each
            ' match is deleted by joining MyPath with its bare file name.
            For Each filename In My.Computer.FileSystem.GetFiles( _
                MyPath, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
                "U040NDAT.*", _
                "PRINTER.0*", _
                "VECTORS.0*", _
                "PRINTER.1*", _
                "VECTORS.1*", _
                "PRINTER.2*", _
                "VECTORS.2*")
                klick = filename.Substring(filename.LastIndexOf("\") + 1)
                klick = Trim(klick)
                File.Delete(MyPath & "\" & klick)
            Next

            ' This issue string is stored on uv and then reported with module number 11 through
            ' ModuleRevision.
            uv.Issu = "7.60.66.0"

            uv.ModuleRevision(11, uv.Issu)
            uv.ActivityUpdate()

            splash.StatusText = "Univers system initialization complete"

            ' Public mode starts Parcels.exe from the exe path and closes this form.
            ' Univers_Closing skips Final_Close_Rtn in this mode, so the files created above are
            ' not deleted by this form.
            If public_string = "YES" Then

                Process.Start(uv.z_exe_path & "Parcels.exe")
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
                Exit Sub
            Else
                'display univers menu form
                UniversMenu = New MainMenu(Me, uv, formLoader)

                If user_name = vbNullString Then
                    UniversMenu.Text = "Univers Desktop - "
                Else
                    UniversMenu.Text = "Univers Desktop - " + user_name
                End If

                UniversMenu.Show()
                UniversMenu.BringToFront()

            End If

        Catch ex As Exception
            ' The exception is logged and shown, then Close is posted. Final_Close_Rtn checks each
            ' file with File.Exists, so a partial start-up is cleaned up.
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "MainMenu Form1.Load()")
            MsgBox(ex.ToString, MsgBoxStyle.Critical, "Univers initialization failure")
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
        End Try

    End Sub

#End Region

#Region "Univers Shown "

    ''' <summary>
    ''' The form hides instead of closing, because closing it runs Final_Close_Rtn, which deletes
    ''' the workstation files and unlocks.
    ''' </summary>
    Private Sub Loader_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        ' hide this form once MainMenu is loaded
        Me.Hide()
        ' Mono raises Shown before the Close that Load posts when it stops early, so no menu may exist.
        If UniversMenu IsNot Nothing Then UniversMenu.BringToFront()

    End Sub

#End Region

#Region "Univers Closing "

    ''' <summary>
    ''' Every close comes through here, whether posted by Load after a failure, a cancelled sign-on
    ''' or public mode, or made at the end of the session.
    ''' </summary>
    Private Sub Univers_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If public_string = "YES" Then
            Exit Sub
        Else
            Final_Close_Rtn()

        End If

    End Sub

#End Region

#Region "Workstation Initialization"

    '*****************************************************************************
    '       SUB    : OpnSysPar                                             
    '       PURPOSE: Opens the system parameter file (U011) for random access.
    '*****************************************************************************
    Private Sub OpnSysPar()

        ' With a record length of 4, record n starts at byte (n-1)*4+1; Load closes file number 1
        ' straight after its single write.
        FileOpen(1, u011_pathfile, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)

    End Sub

    ''' <summary>
    ''' Two lines: "CLT=" plus the lsn as three digits, then "1"; lsn 12 gives "CLT=012".
    ''' </summary>
    Private Sub Create_U000V000_File()

        Dim sw As StreamWriter = New StreamWriter(u000v000_pathfile)
        sw.WriteLine("CLT=" + Format(lsn, "000"))
        sw.WriteLine("1")
        sw.Close()

    End Sub

    ''' <summary>
    ''' Nine positional lines: -1, blank, 70, user extension, exe path, data path, 1, report
    ''' version, blank. The report version comes from Create_UVGUILNK_File, so that must run first.
    ''' </summary>
    Private Sub Create_U000N_File()

        Dim sw As StreamWriter = New StreamWriter(u000n_pathfile)
        sw.WriteLine("-1")
        sw.WriteLine()
        sw.WriteLine("70")
        sw.WriteLine(uv.z_user)
        sw.WriteLine(exe_path)
        sw.WriteLine(data_path)
        sw.WriteLine("1")
        sw.WriteLine(uv.z_rpt_version)
        sw.WriteLine()
        sw.Close()

    End Sub

    ''' <summary>
    ''' Writes key=value lines that hand the settings collected by Load to other programs; CLT is
    ''' the lsn as three digits, as in the U000V000 file.
    ''' </summary>
    Private Sub Create_UVGUILNK_File()

        Dim sw As StreamWriter = New StreamWriter(uvguilnk_pathfile)
        sw.WriteLine("UVLINKDIR=" + MyPath)

        ' Many rpt_versions still use the System.ini file (i.e. Run_Rec and Output)
        ' as do the new menu files.
        uv.z_rpt_version = uv.Get_Univers_Parameter_File(exe_path, "SYSTEM.INI", "VERSION")
        sw.WriteLine("VERSION=" & uv.z_rpt_version.Trim)
        sw.WriteLine("USER_NAME=" + user_name)
        sw.WriteLine("USER_EXT=" + uv.z_user)
        sw.WriteLine("EXE_PATH=" + exe_path)
        sw.WriteLine("DATA_PATH=" + data_path)
        sw.WriteLine("INIT_UPPER_CASE=" + init_upper_case)
        sw.WriteLine("SYSTEM_TYPE=" + system_type)
        sw.WriteLine("MODULE_NUMBER_DISPLAY=" + module_number_display)
        sw.WriteLine("SECURITY=" + uv.z_security)
        sw.WriteLine("CLT=" + Format(lsn, "000"))
        sw.WriteLine("TABSHEET=" + tabsheet)
        sw.WriteLine("MODULE=" + module_string)
        sw.WriteLine("MOD40=" + mod40)
        sw.WriteLine("PUBLIC=" + public_string)
        sw.WriteLine("EXIT=" + exit_string)
        sw.WriteLine("PERVASIVE_PATH=" + pervasive_path)
        sw.Close()

    End Sub

    '*****************************************************************************
    '       SUB    : LoadActiveModules                                             
    '       PURPOSE: Sets active modules access rights according to available 
    '                modules. Univers-dot-net executables are to be named 
    '                UV020N76.exe while .dll names are to be UV020N76.dll                                              
    '*****************************************************************************
    Private Sub LoadActiveModules()

        Dim Work_Buffer(33) As Byte
        Dim Work_filespec As String
        Dim idx As Integer

        For idx = 0 To 33
            Work_filespec = exe_path & "UV" & uv.ModuleList(idx) & "N76.*"
            If Len(Dir(Work_filespec)) > 0 Or uv.ModuleList(idx) = "040" Then
                Work_Buffer(idx) = 1
                ' test for module rights here
                If sec.isLive Then
                    If uv.user_rw < uv.ModuleAccess(idx) Then Work_Buffer(idx) = 0
                End If
            End If
        Next idx

        ' ArrayIsDynamic False writes the 34 raw bytes with no array descriptor. For lsn 1 they
        ' start at (50+50)*4+121 = 521 and end at byte 554.
        FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
        FilePut(3, Work_Buffer, ((lsn * 50) + 50) * 4 + 121, False, False)
        FileClose(3)

    End Sub


#End Region

#Region " Final Close Routine "

    '*****************************************************************************
    '       SUB    : Final_Close_Rtn                                             
    '       PURPOSE: Deletes temporary files and unlocks workstation lock on U011
    '*****************************************************************************
    Private Sub Final_Close_Rtn()

        ' Each delete is guarded by File.Exists, so this also runs after a partial Load.
        Try

            If File.Exists(uvguilnk_pathfile) = True Then
                File.Delete(uvguilnk_pathfile)
            End If
            If File.Exists(u000v000_pathfile) = True Then
                File.Delete(u000v000_pathfile)
            End If
            If File.Exists(u000n_pathfile) = True Then
                File.Delete(u000n_pathfile)
            End If
            If File.Exists(menu_pathfile) = True Then
                File.Delete(menu_pathfile)
            End If
            ' Relative name, so it is resolved against the current directory, e.g. "PRINTER.002"
            ' for lsn 2.
            If File.Exists("PRINTER" & uv.NetStation) = True Then
                File.Delete("PRINTER" & uv.NetStation)
            End If

            ' PPNUnlock is called again for as long as it returns -1; 0 ends the loop normally,
            ' and any other result is raised as an error below.
            Do
                ErrCode = uv.PPNUnlock()
            Loop Until ErrCode <> -1

            ' Throwing jumps to the Catch, so the audit record close and ClearWorkStationParms are
            ' skipped when unlocking fails.
            If ErrCode <> 0 Then
                Throw New ApplicationException("Error encountered in PPNUnlock module")
            End If

            ' sec is Nothing when Load failed before creating the Security object.
            If sec IsNot Nothing Then
                If sec.isLive Then
                    'close audit log record
                    AuditLog.closeAuditRec(uv)
                End If
            End If

            SysParInit.ClearWorkStationParms(uv, False)

        Catch ex As Exception
            ' Errors are only logged; the form still closes.
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "Final_Close_Rtn()")
        End Try


    End Sub

#End Region

#Region "launch forms"

    'This function gives the IUniversForm object to MainMenu for loading a module
    Private Function formLoadRoutine(ByVal formTag As String) As System.Windows.Forms.Form

        Dim Mod_Form As Form = Nothing

        'this method will set up the initial user environment and launch all the 
        'IUniversForm launchers

        Select Case formTag

            Case "GAR"
                Mod_Form = New GAR.AreaRecalcForm(uv)

            Case "Recap"
                Mod_Form = New Recap.Panel(uv, UniversMenu)

            Case "Net020"
                Mod_Form = New Net020.Form1(uv, UniversMenu)

            Case "Net095"
                Mod_Form = New Net095.Form1(uv, UniversMenu)

            Case "Net111"
                Mod_Form = New Net111.Form1(uv, UniversMenu)

            Case "Net121"
                Mod_Form = New Net121.Form1(uv, UniversMenu)

            Case "Net133"
                Mod_Form = New Net133.Form1(uv, UniversMenu)

            Case "Net139"
                Mod_Form = New Net139.Form1(uv, UniversMenu)

            Case "Net155"
                Mod_Form = New Net155.StaticIndexList(uv, UniversMenu)

            Case "Net201"
                Mod_Form = New Net201.Form1(uv, UniversMenu)

            Case "Net202"
                Mod_Form = New Net202.Form1(uv, UniversMenu)

            Case "Net203"
                Mod_Form = New Net203.Form1(uv, UniversMenu)

            Case "Net232"
                Mod_Form = New Net232.MXForm(uv, UniversMenu)

            Case "Net241"
                Mod_Form = New Net241.Form1(uv, UniversMenu)

            Case "Net243"
                Mod_Form = New Net243.MarketValuation(uv)

            Case "Net401"
                Mod_Form = New Net401.Form1(uv, UniversMenu)

            Case "Net471"
                Mod_Form = New Net471.Form1(uv, UniversMenu)

            Case "Net811"
                Mod_Form = New Net811.Form1(uv, UniversMenu)

            Case "Net812"
                Mod_Form = New Net812.Form1(uv, UniversMenu)

            Case "Net925"
                Mod_Form = New Net925.Form1(uv, UniversMenu)

            Case "MunisUpd"
                Mod_Form = New MunisUpd.MunisUpdForm(uv, UniversMenu)

        End Select

        'sets the accessed module flag in FORMS802 to 1
        ModuleAccessFlag(formTag)

        Return Mod_Form

    End Function

    ''' <summary>
    ''' Search value for tagMatch, needed because the Array.FindIndex predicate takes a single
    ''' argument; it is set just before each search.
    ''' </summary>
    Private _tag As String

    ''' <summary>
    ''' Matches the last three characters of the tag against ModuleList: "Net202" gives "202", "GAR"
    ''' gives "GAR", "MunisUpd" gives "Upd". With no match, FindIndex returns -1 and nothing is
    ''' written.
    ''' </summary>
    Private Sub ModuleAccessFlag(ByVal modTag As String)

        Dim Pos As Integer
        Dim sFileNum As Integer

        _tag = Strings.Right(modTag, 3)

        Pos = Array.FindIndex(uv.ModuleList, AddressOf tagMatch)
        If (Pos > -1) Then

            ' FreeFile gives an unused file number, so this cannot collide with the fixed numbers
            ' 1 to 3 used elsewhere.
            sFileNum = FreeFile()
            ' FORMS802 location in UNIVERS
            FileOpen(sFileNum, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            ' A single byte goes 40 bytes past where LoadActiveModules stored the same module's
            ' byte. For lsn 2 and Pos 5 this is (100+50)*4+161+5 = 766, against 726 for the access
            ' byte.
            FilePut(sFileNum, CByte(1), (((lsn * 50) + 50) * 4) + 161 + Pos)
            FileClose(sFileNum)

        End If

        Return

    End Sub

    ''' <summary>
    ''' Predicate for Array.FindIndex; true on exact equality with _tag.
    ''' </summary>
    Private Function tagMatch(ByVal s As String) As Boolean

        If (s = _tag) Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region


#Region "Pre-validate Menu Files"

    '*****************************************************************************
    '       SUB    : Create_Menu_File
    '       PURPOSE: Creates the MENUnnn.INI file for this workstation from the
    '                module access rights in U011 and the user control records.
    '*****************************************************************************
    Private Sub Create_Menu_File()

        Dim work_buffer As Byte
        Dim k1_item As Byte
        Dim k2_item As Byte
        Dim k3_item As Byte
        Dim k4_item As Byte
        Dim k5_item As Byte
        Dim k6_item As Byte
        Dim k7_item As Byte
        Dim k8_item As Byte
        Dim k1_type As Byte
        Dim k2_type As Byte
        Dim k3_type As Byte
        Dim k4_type As Byte
        Dim k5_type As Byte
        Dim k6_type As Byte
        Dim k7_type As Byte
        Dim k8_type As Byte
        Dim Univers_Control_Record_Exists As Boolean
        Dim Univers_Name_Record_Exists As Boolean
        Dim i As Integer
        Dim work_string As String
        Dim sw As StreamWriter
        Dim buf As Byte

        Try

            ' Any earlier menu for this lsn is deleted first, so a failure before the writer opens
            ' leaves no menu file from a previous session.
            menu_pathfile = MyPath & "\MENU" & Format(lsn, "000") & ".INI"
            If File.Exists(menu_pathfile) = True Then
                File.Delete(menu_pathfile)
            End If

            '-- Open User Control File and verify its existence here.

            univers_control_pathfile = data_path & "U020NC" + uv.z_ver + uv.z_user
            Univers_Control_Record_Exists = True
            If File.Exists(univers_control_pathfile) = True Then
                ' The 16-character read skips the header so that the next read is the first key
                ' item byte. Later sections read file 1 strictly in sequence: 8 item bytes, 8
                ' length bytes, 8 type bytes, then the card items.
                FileOpen(1, univers_control_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
                work_string = Space(16)
                FileGet(1, work_string)
            Else
                Univers_Control_Record_Exists = False
            End If

            '-- Open User Name Record and verify its existence here.

            univers_name_pathfile = data_path & "U020NF" + uv.z_ver + uv.z_user
            Univers_Name_Record_Exists = True
            If File.Exists(univers_name_pathfile) = True Then
                ' Name lookups below use explicit Seek calls, so the position left by this read
                ' does not affect them.
                FileOpen(2, univers_name_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
                work_string = Space(16)
                FileGet(2, work_string)
            Else
                Univers_Name_Record_Exists = False
            End If

            FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            'now create the MENU file
            sw = New StreamWriter(menu_pathfile)

            sw.WriteLine("[MODULES]")

            ' one access byte per module, starting at the module area of this workstation in U011
            FileGet(3, work_buffer, (((lsn * 50) + 50) * 4) + 121)
            If work_buffer = 1 Then
                sw.WriteLine("020=1")
            Else
                sw.WriteLine("020=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("030=1")
            Else
                sw.WriteLine("030=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("040=1")
            Else
                sw.WriteLine("040=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("071=1")
            Else
                sw.WriteLine("071=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("075=1")
            Else
                sw.WriteLine("075=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("095=1")
            Else
                sw.WriteLine("095=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("111=1")
            Else
                sw.WriteLine("111=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("121=1")
            Else
                sw.WriteLine("121=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("133=1")
            Else
                sw.WriteLine("133=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("139=1")
            Else
                sw.WriteLine("139=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("155=1")
            Else
                sw.WriteLine("155=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("191=1")
            Else
                sw.WriteLine("191=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("192=1")
            Else
                sw.WriteLine("192=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("201=1")
            Else
                sw.WriteLine("201=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("202=1")
            Else
                sw.WriteLine("202=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("203=1")
            Else
                sw.WriteLine("203=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("232=1")
            Else
                sw.WriteLine("232=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("233=1")
            Else
                sw.WriteLine("233=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("234=1")
            Else
                sw.WriteLine("234=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("235=1")
            Else
                sw.WriteLine("235=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("237=1")
            Else
                sw.WriteLine("237=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("241=1")
            Else
                sw.WriteLine("241=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("261=1")
            Else
                sw.WriteLine("261=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("281=1")
            Else
                sw.WriteLine("281=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("401=1")
            Else
                sw.WriteLine("401=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("463=1")
            Else
                sw.WriteLine("463=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("471=1")
            Else
                sw.WriteLine("471=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("507=1")
            Else
                sw.WriteLine("507=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("531=1")
            Else
                sw.WriteLine("531=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("811=1")
            Else
                sw.WriteLine("811=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("812=1")
            Else
                sw.WriteLine("812=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("901=1")
            Else
                sw.WriteLine("901=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("925=1")
            Else
                sw.WriteLine("925=0")
            End If

            FileGet(3, work_buffer)
            If work_buffer = 1 Then
                sw.WriteLine("999=1")
            Else
                sw.WriteLine("999=0")
            End If
            ' Closed after the 34th byte, the last module in the list.
            FileClose(3)

            sw.WriteLine("")
            sw.WriteLine("[RIGHTS]")
            sw.WriteLine("")

            'KEY # & name values	
            ' U020 	 #
            '------- ----------	
            ' KEY 1 	  1     PPN
            ' KEY 2 	  2	    PARCEL ID
            ' KEY 3 	  3     OWNER'S NAME 1
            ' KEY 4    19    ROUTING NO
            ' KEY 5    26    MAP/BLOCK/LOT #
            ' KEY 6    31    SORT PROPERTY LOC
            ' KEY 7    38    SIDE/CARD NO
            ' KEY 8    69    GIS Plan Code

            sw.WriteLine("[KEY_ITEM]")
            If Univers_Control_Record_Exists = True Then   ' Yes
                ' The eight item bytes are kept in k1_item to k8_item, because the KEY_NAME
                ' section uses them to find each name.
                FileGet(1, k1_item)
                sw.WriteLine("1=" + k1_item.ToString)
                FileGet(1, k2_item)
                sw.WriteLine("2=" + k2_item.ToString)
                FileGet(1, k3_item)
                sw.WriteLine("3=" + k3_item.ToString)
                FileGet(1, k4_item)
                sw.WriteLine("4=" + k4_item.ToString)
                FileGet(1, k5_item)
                sw.WriteLine("5=" + k5_item.ToString)
                FileGet(1, k6_item)
                sw.WriteLine("6=" + k6_item.ToString)
                FileGet(1, k7_item)
                sw.WriteLine("7=" + k7_item.ToString)
                FileGet(1, k8_item)
                sw.WriteLine("8=" + k8_item.ToString)
                sw.WriteLine("")
            Else                                   ' No
                sw.WriteLine("1=1")
                sw.WriteLine("2=2")
                sw.WriteLine("3=3")
                sw.WriteLine("4=19")
                sw.WriteLine("5=26")
                sw.WriteLine("6=31")
                sw.WriteLine("7=38")
                sw.WriteLine("8=69")
                sw.WriteLine("")
            End If

            sw.WriteLine("[KEY_LENGTH]")
            If Univers_Control_Record_Exists = True Then   ' Yes
                ' The next eight bytes of file 1 are written unchanged as the key lengths.
                For i = 1 To 8
                    FileGet(1, buf)
                    sw.WriteLine(i.ToString + "=" + buf.ToString)
                Next
                sw.WriteLine("")
            Else
                sw.WriteLine("1=8")
                sw.WriteLine("2=20")
                sw.WriteLine("3=40")
                sw.WriteLine("4=20")
                sw.WriteLine("5=20")
                sw.WriteLine("6=40")
                sw.WriteLine("7=20")
                sw.WriteLine("8=40")
                sw.WriteLine("")
            End If

            sw.WriteLine("[KEY_NAME]")
            If Univers_Name_Record_Exists = True Then   ' Yes
                ' Each name is a 20-character field at position item*33+14, so item 3 is read from
                ' byte 113. WipeOut's result is right-trimmed before it is written.
                Seek(2, k1_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("1=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k2_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("2=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k3_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("3=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k4_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("4=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k5_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("5=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k6_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("6=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k7_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("7=" + RTrim(Routines.WipeOut(work_string)))
                Seek(2, k8_item * 33 + 14)
                work_string = Space(20)
                FileGet(2, work_string)
                sw.WriteLine("8=" + RTrim(Routines.WipeOut(work_string)))
                sw.WriteLine("")
            Else
                sw.WriteLine("1=P.P.N.")
                sw.WriteLine("2=PARCEL ID")
                sw.WriteLine("3=OWNERS NAME 1")
                sw.WriteLine("4=ROUTING NO")
                sw.WriteLine("5=MAP/BLOCK/LOT #")
                sw.WriteLine("6=SORT PROPERTY LOC")
                sw.WriteLine("7=SIDE/CARD NO")
                sw.WriteLine("8=GIS PLAN CODE")
                sw.WriteLine("")
            End If

            ' File 2 is not needed after the names, so it is closed here rather than at the end.
            If Univers_Name_Record_Exists = True Then   ' Yes
                FileClose(2)
                Univers_Name_Record_Exists = False
            End If

            ' Key type values: odd = duplicate keys allowed,
            ' 2, 3, 6, 7, 10, 11, 14, 15 = key is modifiable.
            sw.WriteLine("[KEY_TYPE]")
            If Univers_Control_Record_Exists = True Then   ' Yes
                ' The two lists are the values from 1 to 15 with bit 0 set (duplicate) and with
                ' bit 1 set (modifiable). Type 6 gives UNIQUE and MODIFIABLE, and type 3 gives
                ' DUPLICATE and MODIFIABLE. Values of 16 and above give UNIQUE and NOT MODIFIABLE.
                FileGet(1, k1_type)
                If k1_type = 1 Or k1_type = 3 _
                        Or k1_type = 5 Or k1_type = 7 Or k1_type = 9 _
                        Or k1_type = 11 Or k1_type = 13 Or k1_type = 15 Then
                    sw.WriteLine("1=DUPLICATE")
                Else
                    sw.WriteLine("1=UNIQUE")
                End If
                FileGet(1, k2_type)
                If k2_type = 1 Or k2_type = 3 _
                        Or k2_type = 5 Or k2_type = 7 Or k2_type = 9 _
                        Or k2_type = 11 Or k2_type = 13 Or k2_type = 15 Then
                    sw.WriteLine("2=DUPLICATE")
                Else
                    sw.WriteLine("2=UNIQUE")
                End If
                FileGet(1, k3_type)
                If k3_type = 1 Or k3_type = 3 _
                        Or k3_type = 5 Or k3_type = 7 Or k3_type = 9 _
                        Or k3_type = 11 Or k3_type = 13 Or k3_type = 15 Then
                    sw.WriteLine("3=DUPLICATE")
                Else
                    sw.WriteLine("3=UNIQUE")
                End If
                FileGet(1, k4_type)
                If k4_type = 1 Or k4_type = 3 _
                        Or k4_type = 5 Or k4_type = 7 Or k4_type = 9 _
                        Or k4_type = 11 Or k4_type = 13 Or k4_type = 15 Then
                    sw.WriteLine("4=DUPLICATE")
                Else
                    sw.WriteLine("4=UNIQUE")
                End If
                FileGet(1, k5_type)
                If k5_type = 1 Or k5_type = 3 _
                        Or k5_type = 5 Or k5_type = 7 Or k5_type = 9 _
                        Or k5_type = 11 Or k5_type = 13 Or k5_type = 15 Then
                    sw.WriteLine("5=DUPLICATE")
                Else
                    sw.WriteLine("5=UNIQUE")
                End If
                FileGet(1, k6_type)
                If k6_type = 1 Or k6_type = 3 _
                        Or k6_type = 5 Or k6_type = 7 Or k6_type = 9 _
                        Or k6_type = 11 Or k6_type = 13 Or k6_type = 15 Then
                    sw.WriteLine("6=DUPLICATE")
                Else
                    sw.WriteLine("6=UNIQUE")
                End If
                FileGet(1, k7_type)
                If k7_type = 1 Or k7_type = 3 _
                        Or k7_type = 5 Or k7_type = 7 Or k7_type = 9 _
                        Or k7_type = 11 Or k7_type = 13 Or k7_type = 15 Then
                    sw.WriteLine("7=DUPLICATE")
                Else
                    sw.WriteLine("7=UNIQUE")
                End If
                FileGet(1, k8_type)
                If k8_type = 1 Or k8_type = 3 _
                        Or k8_type = 5 Or k8_type = 7 Or k8_type = 9 _
                        Or k8_type = 11 Or k8_type = 13 Or k8_type = 15 Then
                    sw.WriteLine("8=DUPLICATE")
                Else
                    sw.WriteLine("8=UNIQUE")
                End If
                sw.WriteLine("")

            Else
                sw.WriteLine("1=UNIQUE")
                sw.WriteLine("2=UNIQUE")
                sw.WriteLine("3=DUPLICATE")
                sw.WriteLine("4=DUPLICATE")
                sw.WriteLine("5=DUPLICATE")
                sw.WriteLine("6=DUPLICATE")
                sw.WriteLine("7=DUPLICATE")
                sw.WriteLine("8=DUPLICATE")
                sw.WriteLine("")
            End If

            sw.WriteLine("[KEY_CHANGE]")
            If Univers_Control_Record_Exists = True Then   ' Yes
                ' Reuses the type bytes read above without reading file 1 again, so its position
                ' stays on the card-item area.
                If k1_type = 2 Or k1_type = 3 _
                        Or k1_type = 6 Or k1_type = 7 _
                        Or k1_type = 10 Or k1_type = 11 _
                        Or k1_type = 14 Or k1_type = 15 Then
                    sw.WriteLine("1=MODIFIABLE")
                Else
                    sw.WriteLine("1=NOT MODIFIABLE")
                End If
                If k2_type = 2 Or k2_type = 3 _
                        Or k2_type = 6 Or k2_type = 7 _
                        Or k2_type = 10 Or k2_type = 11 _
                        Or k2_type = 14 Or k2_type = 15 Then
                    sw.WriteLine("2=MODIFIABLE")
                Else
                    sw.WriteLine("2=NOT MODIFIABLE")
                End If
                If k3_type = 2 Or k3_type = 3 _
                        Or k3_type = 6 Or k3_type = 7 _
                        Or k3_type = 10 Or k3_type = 11 _
                        Or k3_type = 14 Or k3_type = 15 Then
                    sw.WriteLine("3=MODIFIABLE")
                Else
                    sw.WriteLine("3=NOT MODIFIABLE")
                End If
                If k4_type = 2 Or k4_type = 3 _
                        Or k4_type = 6 Or k4_type = 7 _
                        Or k4_type = 10 Or k4_type = 11 _
                        Or k4_type = 14 Or k4_type = 15 Then
                    sw.WriteLine("4=MODIFIABLE")
                Else
                    sw.WriteLine("4=NOT MODIFIABLE")
                End If
                If k5_type = 2 Or k5_type = 3 _
                        Or k5_type = 6 Or k5_type = 7 _
                        Or k5_type = 10 Or k5_type = 11 _
                        Or k5_type = 14 Or k5_type = 15 Then
                    sw.WriteLine("5=MODIFIABLE")
                Else
                    sw.WriteLine("5=NOT MODIFIABLE")
                End If
                If k6_type = 2 Or k6_type = 3 _
                        Or k6_type = 6 Or k6_type = 7 _
                        Or k6_type = 10 Or k6_type = 11 _
                        Or k6_type = 14 Or k6_type = 15 Then
                    sw.WriteLine("6=MODIFIABLE")
                Else
                    sw.WriteLine("6=NOT MODIFIABLE")
                End If
                If k7_type = 2 Or k7_type = 3 _
                        Or k7_type = 6 Or k7_type = 7 _
                        Or k7_type = 10 Or k7_type = 11 _
                        Or k7_type = 14 Or k7_type = 15 Then
                    sw.WriteLine("7=MODIFIABLE")
                Else
                    sw.WriteLine("7=NOT MODIFIABLE")
                End If
                If k8_type = 2 Or k8_type = 3 _
                        Or k8_type = 6 Or k8_type = 7 _
                        Or k8_type = 10 Or k8_type = 11 _
                        Or k8_type = 14 Or k8_type = 15 Then
                    sw.WriteLine("8=MODIFIABLE")
                Else
                    sw.WriteLine("8=NOT MODIFIABLE")
                End If
                sw.WriteLine("")
            Else
                sw.WriteLine("1=NOT MODIFIABLE")
                sw.WriteLine("2=MODIFIABLE")
                sw.WriteLine("3=MODIFIABLE")
                sw.WriteLine("4=MODIFIABLE")
                sw.WriteLine("5=MODIFIABLE")
                sw.WriteLine("6=MODIFIABLE")
                sw.WriteLine("7=MODIFIABLE")
                sw.WriteLine("8=MODIFIABLE")
                sw.WriteLine("")
            End If

            sw.WriteLine("[CARD_ITEMS]")
            If Univers_Control_Record_Exists = True Then       ' Yes
                ' 40 bytes of file 1 have been used so far, so skipping 17 puts card item 1 at
                ' byte 58. Each later item skips 15 more, placing the nine items 16 bytes apart:
                ' 58, 74, 90 and so on.
                work_string = Space(17)  'skip the 'SEEK_NAME' value
                FileGet(1, work_string)  'Read File 1
                FileGet(1, work_buffer)  'Read File 1 CB value into work_buffer
                sw.WriteLine("1=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("2=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("3=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("4=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("5=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("6=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("7=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("8=" + work_buffer.ToString)
                work_string = Space(15)
                FileGet(1, work_string)
                FileGet(1, work_buffer)
                sw.WriteLine("9=" + work_buffer.ToString)
                sw.WriteLine("")
            Else
                sw.WriteLine("1=199")
                sw.WriteLine("2=252")
                sw.WriteLine("3=197")
                sw.WriteLine("4=114")
                sw.WriteLine("5=248")
                sw.WriteLine("6=133")
                sw.WriteLine("7=173")
                sw.WriteLine("8=86")
                sw.WriteLine("9=112")
                sw.WriteLine("")
            End If

            ' File 1 stays open through every section that reads it and is closed only here.
            If Univers_Control_Record_Exists = True Then   ' Yes
                FileClose(1)
                Univers_Control_Record_Exists = False
            End If

            sw.Close()


        Catch ex As Exception
            ' Closes all three file numbers and the writer, so a later session can open them
            ' again. The menu file may be left half written.
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Create_Menu_File()")
            FileClose(1, 2, 3)
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try

    End Sub

#End Region

End Class
