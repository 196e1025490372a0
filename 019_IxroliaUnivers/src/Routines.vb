Imports Ixrolia.Univers.UVGUILNK
Imports System.Windows.Forms
Imports System.Text
Imports System.Runtime.InteropServices
Imports UniversBtrieve

''' <summary>
''' Most members are instance members, so each program keeps its own copy of the session fields and
''' Btrieve state. WipeOut, Pad_With_Nulls, Check_Numeric, the Convert_ routines, GetPPNStr and
''' GetPPNbr are Shared and need no instance.
''' </summary>
Public Class Routines

    ' Version info
    Public Issu As String = "05/18/17"
    Public Const sketchoutfile As String = "sktchout"


    ' Universal routines live here to be shared among all
    ' Univers programs

#Region " Universal Constants "
    ' File names
    Public Const sysparfile As String = "U011NS"
    ''' <summary>
    ''' sysparfile is the base of the file that SysParName, Setup_Security, ActivityUpdate,
    ''' Get_Last_PPN, Update_Last_PPN and Get_Max_PPN open. Each of them appends z_ver and z_user to
    ''' it in the data path.
    ''' </summary>
    Public Const secparfile As String = "U015NS"
    Public Const fatal_error_file As String = "FATAL.ERR"
    ''' <summary>
    ''' ModuleRevision opens this name in the data path as fixed 32-byte records laid out by
    ''' ModRevRecord.
    ''' </summary>
    Public Const dos_ver_file As String = "U925NREV.DAT"
    Public Const win_ver_file As String = "VERSINFO.TXT"
    Public Const db_check_file As String = "DBCHECK.TXT"
    Public Const DMAUDITFILE As String = "DMAUDIT"
    ''' <summary>
    ''' PPNLock and PPNUnlock open this file in the data path as 3-byte random records, one slot per
    ''' station number, with 255 slots created on first use.
    ''' </summary>
    Public Const PPNLOCKFILE As String = "PPNLOCK.DAT"

    ' Records
    Public Const m019dat As String = "U019NE"

    ' Coresight
    Public Const m020db As String = "U020NB"
    ''' <summary>
    ''' Process_NC_Data builds the nine table file names from m020db, a two-digit table number and
    ''' this extension, so table 1 is U020NB01.MKD and table 9 is U020NB09.MKD.
    ''' </summary>
    Public Const m020dbext As String = ".MKD"
    ''' <summary>
    ''' m020tbl1 names the header file that nc_pathfile points at and that Process_NC_Data and
    ''' GetCrd each open with their own path code.
    ''' </summary>
    Public Const m020tbl1 As String = "U020NC"
    Public Const m020ndx1 As String = "U020NA"
    Public Const m020ndx2 As String = "U020NF"
    Public Const m020dat1 As String = "U020NL"
    Public Const m020tbl2 As String = "U020NO"
    Public Const m020tbl3 As String = "U020NR"
    Public Const m020dat2 As String = "U020NV"

    ' User Defined Fields
    Public Const m040dat As String = "U040NDAT"

    ' Audit File
    Public Const M089NDX As String = "U089NA"

    ' Online Pgm Control File
    Public Const m095ndx As String = "U095NX"

    ' Refinements Dwelling
    Public Const m111dat As String = "U111N"
    Public Const m111ndx As String = "U111NX"

    ' Refinements Condo
    Public Const m121dat As String = "U121N"
    Public Const m121ndx As String = "U121NX"

    ' GIS Data Custom 1 from Quick Data
    Public Const m133dat As String = "U133N"
    Public Const m133ndx As String = "U133NX"

    ' Comparable Sales (formerly Price to Assess Ratio)
    Public Const m241dat As String = "U241N"
    Public Const m241ndx As String = "U241NX"

    ' Two Factor Comparison
    Public Const m155dat As String = "U155N"
    Public Const m155ndx As String = "U155NX"

    ' Approaches to Value
    Public Const m139dat As String = "U139N"
    Public Const m139ndx As String = "U139NX"

    Public Const m202dat As String = "U202N"
    Public Const m202ndx As String = "U202NX"

    Public Const m203dat As String = "U203N"
    Public Const m203ndx As String = "U203NX"

    ' Cross Tabs
    Public Const m232ndx As String = "U232NX"
    Public Const m232dat As String = "U232N"
    Public Const m232tbl As String = "U232N"

    ' Excise Abstract
    Public Const m401ndx As String = "U401NX"

    ' Sales Ratio Study/Sales Reporting
    Public Const m471dat As String = "U471N"
    Public Const m471tot As String = "U471T"
    Public Const m471ndx As String = "U471NX"
    Public Const m471tbl3 As String = "UV472TMP"
    Public Const m471tbl4 As String = "UV472BRK"
    Public Const m471dat1 As String = "U471SLSR"

    ' External Data
    Public Const m811dat As String = "U811N"
    Public Const m811ndx As String = "U811NX"

    ' Export Data
    Public Const m812dat As String = "U812N"
    Public Const m812ndx As String = "U812NX"

    Public Const unvlock As String = "UNVLOCK"
    ' Temp files
    Public Const univers_ini As String = "UNIVERS.INI"
    Public Const system_ini As String = "SYSTEM.INI"
    Public Const temp_sales_ratio_data As String = "UVBD471"
    Public Const temp_sales_ratio_line As String = "UVBL471"
    Public Const temp_value_table_data As String = "UVBD202"
    Public Const temp_export_data As String = "UVBD812"
    Public Const temp_file_050 As String = "UVBT050"
    Public Const temp_file_095 As String = "UVBT095"
    Public Const temp_file_111 As String = "UVBT111"
    Public Const temp_file_121 As String = "UVBT121"
    Public Const temp_file_133 As String = "UVBT133"
    Public Const temp_file_241 As String = "UVBT241"
    Public Const temp_file_139 As String = "UVBT139"
    Public Const temp_file_401 As String = "UVBT401"
    Public Const temp_file_rtn As String = "UVBTrtn"
    Public Const temp_print_file As String = "UVBP"
    ''' <summary>
    ''' Get_uvguilnk passes this name to Get_Univers_Parameter_File, which looks for it in the
    ''' start-in folder it is given.
    ''' </summary>
    Public Const uvguilnk As String = "UVGUILNK"
    Public Const addition_file As String = "ADDITION.DAT"
    Public Const end_copyright_year As String = "2017"

#End Region

#Region " Universal Variables "

    ''' <summary>
    ''' ModuleList has 34 entries (indexes 0 to 33), while ModuleAccess is declared with indexes 0
    ''' to 34. When security is live, Setup_Security replaces ModuleAccess with the array from
    ''' sec.ModAccList, so its length then follows that list.
    ''' </summary>
    Public Const NumberModules As Integer = 34
    Public security_is_on As Boolean
    ''' <summary>
    ''' Setup_Security sets user_rw to 255 when security is off and from sec.ReadWriteLvl otherwise.
    ''' It also writes this value into the station's block of the system parameter file.
    ''' </summary>
    Public user_rw As Byte
    Public ModuleAccess(34) As Byte
    Public ModuleList() As String = New String(33) {"020", "030", "040", "071", "075", _
        "095", "111", "121", "133", "139", "155", "191", "192", "201", "202", "203", "232", _
        "233", "234", "235", "237", "241", "261", "281", "401", "463", _
        "471", "507", "531", "811", "812", "901", "925", "999"}
    Public userID As String
    ''' <summary>
    ''' Numeric station number. The two start-up loaders take it as Val(z_lsn), and the Btrieve open
    ''' routines assign it again from z_lsn.
    ''' </summary>
    Public lsn As Integer
    ' Executable File Constants

    Public Const M010EXE As String = "UV010N"
    Public Const M039EXE As String = "UV039N"
    Public Const M050EXE As String = "UV050N"
    Public Const M005EXE As String = "UV005N"
    Public Const M015EXE As String = "UV015N"
    Public Const M020EXE As String = "UV020N"
    Public Const M025EXE As String = "UV025N"
    Public Const M030EXE As String = "UV030N"
    Public Const M040EXE As String = "UV040N"
    Public Const M071EXE As String = "UV071N"
    Public Const M075EXE As String = "UV075N"
    Public Const M089EXE As String = "UV089N"
    Public Const M095EXE As String = "UV095N"
    Public Const M111EXE As String = "UV111N"
    Public Const M121EXE As String = "UV121N"
    Public Const M133EXE As String = "UV133N"
    Public Const M134EXE As String = "UV134N"
    Public Const M139EXE As String = "UV139N"
    Public Const M155EXE As String = "UV155N"
    Public Const M191EXE As String = "UV191N"
    Public Const M192EXE As String = "UV192N"
    Public Const M200EXE As String = "UV200N"
    Public Const M201EXE As String = "UV201N"
    Public Const M202EXE As String = "UV202N"
    Public Const M203EXE As String = "UV203N"
    Public Const M232EXE As String = "UV232N"
    Public Const M233EXE As String = "UV233N"
    Public Const M234EXE As String = "UV234N"
    Public Const M235EXE As String = "UV235N"
    Public Const M237EXE As String = "UV237N"
    Public Const M239EXE As String = "UV239N"
    Public Const M241EXE As String = "UV241N"
    Public Const M242EXE As String = "UV242N"
    Public Const M261EXE As String = "UV261N"
    Public Const M281EXE As String = "UV281N"
    Public Const M401EXE As String = "UV401N"
    Public Const M463EXE As String = "UV463N"
    Public Const M471EXE As String = "UV471N"
    Public Const M472EXE As String = "UV472N"
    Public Const M507EXE As String = "UV507N"
    Public Const M531EXE As String = "UV531N"
    Public Const M811EXE As String = "UV811N"
    Public Const M812EXE As String = "UV812N"
    Public Const M901EXE As String = "UV901N"
    Public Const M925EXE As String = "UV925N"
    Public Const M999EXE As String = "UV999N"
    Public Const UNVSKTCHEXE As String = "UNVSKTCH.EXE"

    ' Common block file variables
    Public z_cbf_param(8) As String
    Public z_1 As Integer
    Public z_ver As String = "70"
    Public z_mod As Integer
    Public z_IOMsg As String
    Public NetStation As String
    Public z_user_name As String
    Public z_rpt_version As String = "7.50C"
    Public z_user As String = ".USR"
    ''' <summary>
    ''' The exe and data paths are joined straight to file names by the properties, ModuleRevision,
    ''' Get_Print_Font and the PPN routines, so both need a trailing backslash. Process_NC_Data and
    ''' the Btrieve open routines add one only to their own copy, data_path.
    ''' </summary>
    Public z_exe_path As String
    Public z_data_path As String
    Public z_start_in_path As String
    ''' <summary>
    ''' Station number kept as text. Setup_Security, ActivityUpdate and the lock routines use it in
    ''' arithmetic and as a record number through VB's implicit conversion, so "2" acts as 2.
    ''' </summary>
    Public z_lsn As String = ""
    ''' <summary>
    ''' Setup_Security sets this to "YES" or "NO"; Get_uvguilnk sets it from the SECURITY parameter.
    ''' </summary>
    Public z_security As String

    ' Updater  
    Public Const munis_upd_exe As String = "MunisUpd.dll"
    Public Const exe_format As String = "UVxxxN76.EXE"
    Public Const selfil_runtime_exe As String = "050"
    Public Const selfil_online_exe As String = "095"
    Public Const quick_data_online_exe As String = "111"
    Public Const quick_print_online_exe As String = "121"
    Public Const report_generator_online_exe As String = "133"
    Public Const report_generator_runtime_exe As String = "134"
    Public Const comparable_sales_online_exe As String = "241"
    Public Const comparable_sales_runtime_exe As String = "242"
    Public Const two_factor_comparison_online_exe As String = "139"
    Public Const value_procedure_runtime_exe As String = "200"
    Public Const value_procedure_online_exe As String = "201"
    Public Const cross_tabs_online_exe As String = "401"
    Public Const sales_ratio_online_exe As String = "471"
    Public Const sales_ratio_runtime_exe As String = "472"
    Public Const export_data_exe As String = "812"

#End Region

#Region " Universal Routines "

#Region " Property Routines "

    ''' <summary>
    ''' Joined with no separators. For example, z_data_path "D:\UV\", z_ver "70" and z_user ".USR"
    ''' give "D:\UV\U011NS70.USR". The properties below build their names the same way.
    ''' </summary>
    Public ReadOnly Property SysParName() As String
        Get
            Return z_data_path & sysparfile & z_ver & z_user
        End Get
    End Property

    ''' <summary>
    ''' Same pattern on the exe path, with no version or extension added. Get_Print_Font builds this
    ''' same path inline instead of reading the property.
    ''' </summary>
    Public ReadOnly Property system_ini_path() As String
        Get
            Return z_exe_path & system_ini
        End Get
    End Property

    ''' <summary>
    ''' Audit file for Totals
    ''' </summary>
    ''' <value>
    ''' Returns the windows file pathfile name.
    ''' </value>
    ''' <remarks>
    ''' This is a dynamic file created thru packink.
    ''' This file name will be used throughout Univers.
    ''' </remarks>
    Public ReadOnly Property AuditFileName() As String
        Get
            Return z_data_path & M089NDX & z_ver & z_user
        End Get
    End Property

    ''' <summary>
    ''' Same data-path, version and extension pattern as SysParName, applied to m095ndx.
    ''' </summary>
    Public ReadOnly Property Selfil_pathfile() As String
        Get
            Return z_data_path & m095ndx & z_ver & z_user
        End Get
    End Property

    ' Coresight Table Routines

    ' Description table.
    Public ReadOnly Property nc_pathfile() As String
        Get
            ' This file is the layout header that Process_NC_Data reads byte by byte and GetCrd
            ' reads in 16-byte records.
            Return z_data_path & m020tbl1 & z_ver & z_user
        End Get
    End Property

    ' Key Information table.
    Public ReadOnly Property na_pathfile() As String
        Get
            Return z_data_path & m020ndx1 & z_ver & z_user
        End Get
    End Property

    ' Combo/Lookup table.
    Public ReadOnly Property nf_pathfile() As String
        Get
            Return z_data_path & m020ndx2 & z_ver & z_user
        End Get
    End Property

    ' Interactive table.
    Public ReadOnly Property nl_pathfile() As String
        Get
            Return z_data_path & m020dat1 & z_ver & z_user
        End Get
    End Property

    ' File Mapping table.
    Public ReadOnly Property nv_pathfile() As String
        Get
            Return z_data_path & m020dat2 & z_ver & z_user
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Records this station's access level. With live security it copies the module list and
    ''' read/write level from sec; otherwise it grants level 255 with security off. It then writes a
    ''' flag byte, the level, two nulls and the user ID with a trailing null into the system
    ''' parameter file at the station's position.
    ''' </summary>
    Public Sub Setup_Security(ByVal sec As Security, ByVal user As String)
        ' LSet pads with spaces or cuts to exactly three characters, so "AB" becomes "AB ". The ID
        ' slot written below is therefore three characters plus a null.
        userID = LSet(user, 3)
        If sec.isLive Then
            ModuleAccess = sec.ModAccList
            user_rw = sec.ReadWriteLvl
            z_security = "YES"
            security_is_on = True
        Else
            user_rw = 255
            z_security = "NO"
            security_is_on = False
        End If
        ' The write position is (z_lsn * 50 + 50) * 4 + 9. For station "2" that is (100 + 50) * 4
        ' + 9 = 609. Each further station moves 200 bytes on, and ActivityUpdate writes 8 bytes
        ' past this start for the same station. File number 9 must be free when this runs.
        FileOpen(9, SysParName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
        Seek(9, (z_lsn * 50 + 50) * 4 + 9)
        FilePut(9, CByte(1))
        FilePut(9, user_rw)
        FilePut(9, vbNullChar & vbNullChar, , False)
        FilePut(9, userID & vbNullChar, , False)
        FileClose(9)
    End Sub

    ''' <summary>
    ''' Loads the session fields from the UVGUILNK file in start_in_path, key by key in a fixed
    ''' order: VERSION, USER_NAME, USER_EXT, EXE_PATH, DATA_PATH, SECURITY, CLT and UVLINKDIR. It
    ''' returns Nothing when every key is found and an error string otherwise.
    ''' </summary>
    Public Function Get_uvguilnk(ByVal start_in_path)
        ' ********************************************************************************
        ' This function is to replace Get_Common_Block_File and is reading a pipe 
        ' delimited file that contains all the current parameters.
        ' For now, it needs to return some form of error status
        ' Return Nothing - all is well
        ' All others - error condition
        ' ********************************************************************************
        Dim temp_string As String = Nothing
        Try

            temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "VERSION")
            ' The chain stops at the first key that is missing or empty, because VB compares a
            ' Nothing string and "" as equal here. Fields read before that key keep their new
            ' values, later fields keep their old ones, and control falls through to the error
            ' return.
            If temp_string <> Nothing Then
                z_rpt_version = temp_string
                temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "USER_NAME")
                If temp_string <> Nothing Then
                    z_user_name = temp_string
                    temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "USER_EXT")
                    If temp_string <> Nothing Then
                        z_user = temp_string
                        temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "EXE_PATH")
                        If temp_string <> Nothing Then
                            z_exe_path = temp_string
                            temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "DATA_PATH")
                            If temp_string <> Nothing Then
                                z_data_path = temp_string
                                temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "SECURITY")
                                If temp_string <> Nothing Then
                                    z_security = temp_string
                                    temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "CLT")
                                    If temp_string <> Nothing Then
                                        ' CLT sets the station number three ways: the text in
                                        ' z_lsn, "." & z_lsn in NetStation, and Val(z_lsn) in lsn.
                                        ' Val of non-numeric text gives 0.
                                        z_lsn = temp_string
                                        NetStation = "." & z_lsn
                                        lsn = Val(z_lsn)
                                        temp_string = Get_Univers_Parameter_File(start_in_path, uvguilnk, "UVLINKDIR")
                                        If temp_string <> Nothing Then
                                            z_start_in_path = temp_string
                                            ' Exit Try skips the error return and reaches End
                                            ' Function, so success returns Nothing, which callers
                                            ' read as all well.
                                            Exit Try
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Reached only when some key was missing or empty. The log names the folder and the
            ' calling program.
            calling_prog = Get_Calling_Program()
            My.Application.Log.WriteEntry("Error In UVGUILNK file: " & start_in_path & " Calling Program=" & calling_prog)
            Return "Error in Parameters"
        Catch ex As Exception
            ' Something is real bad wrong here.....
            calling_prog = Get_Calling_Program()
            ' A missing UVGUILNK file makes Get_Univers_Parameter_File throw, and control lands
            ' here, so this returns an error string rather than raising.
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Get_UVGUILNK() Calling Program=" & calling_prog)
            Return "Error as Exception"
        End Try

    End Function

    ''' <summary>
    ''' Reads only the first line of U000V000 in the current directory. "CLT=5" gives "5". Any other
    ''' first line, or an empty file, leaves "000". Read failures are rethrown as
    ''' ApplicationException so that Get_Common_Block_File's handler logs them.
    ''' </summary>
    Private Function Get_LSN_from_U000V000() As String
        Dim LSNName As String = "000"
        Try
            Dim objReader As New System.IO.StreamReader(CurDir() & "\U000V000")
            Dim temp_string As String = objReader.ReadLine
            objReader.Close()
            If Left(temp_string, 4) = "CLT=" Then
                LSNName = Mid(temp_string, 5)
            End If
        Catch ex As Exception
            Throw New ApplicationException("Unable to read from U000V000: " & ex.Message)
        End Try
        Return LSNName
    End Function

    ''' <summary>
    ''' Finds the station from U000V000, then reads up to nine lines of the block file "U000N" &amp;
    ''' station (U000N5 for station "5") in the current directory into z_cbf_param, and copies them
    ''' into the session fields. It returns Nothing on success.
    ''' </summary>
    Public Function Get_Common_Block_File()
        ' ********************************************************************************
        ' The Common Block File is now made up of pieces of info that is saved for
        ' all future users to access.
        ' ********************************************************************************
        Dim temp_string As String = Nothing
        Dim common_block_name As String
        Dim common_block_pathfile As String
        Dim m As Integer
        ' Set before anything else so that Put_Common_Block_File later rewrites the block file in
        ' this same folder.
        z_start_in_path = CurDir()
        Try
            z_lsn = Get_LSN_from_U000V000()
            NetStation = "." & z_lsn
            lsn = Val(z_lsn)
            common_block_name = "U000N" & z_lsn
            common_block_pathfile = z_start_in_path & "\" & common_block_name
            Dim objReader As New System.IO.StreamReader(common_block_pathfile)
            For m = 0 To 8
                ' A file shorter than nine lines ends the loop early. Slots not read keep what
                ' they held before, which is Nothing on first use.
                If objReader.EndOfStream Then Exit For
                z_cbf_param(m) = objReader.ReadLine
            Next
            objReader.Close()
            z_1 = Int(z_cbf_param(0))
            z_mod = Int(Val(z_cbf_param(1)))
            z_ver = z_cbf_param(2)
            z_user = z_cbf_param(3)
            z_exe_path = z_cbf_param(4)
            z_data_path = z_cbf_param(5)
            z_rpt_version = z_cbf_param(7)
            z_IOMsg = z_cbf_param(8)
            ' The log folder becomes a Logs subfolder of the data path. It is set only on this
            ' path, not by Get_uvguilnk.
            My.Application.Log.DefaultFileLogWriter.CustomLocation = z_data_path & "\Logs"
            Return Nothing
        Catch ex As Exception
            ' Something is real bad wrong here.....
            calling_prog = Get_Calling_Program()
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Get_Common_Block_File() Calling Program=" & calling_prog)
            Return "Error as Exception"
        End Try

    End Function

    ''' <summary>
    ''' Walks the call stack text for the first frame whose name starts with "UV". Frames from this
    ''' library start with the namespace and are passed over. It returns "Unknown" when no such
    ''' frame exists or the walk fails.
    ''' </summary>
    Private Function Get_Calling_Program()
        ' *****************************************************************************************
        ' Do some guessing as to what the calling program is.
        ' *****************************************************************************************
        Dim tec As New TraceEventCache
        Dim Callstack As String
        Dim CallStackLen As Integer
        Dim i, j As Integer
        Dim tfp As String
        Dim calling_prog As String = Nothing
        Try
            ' Example of what the string looks like: (first line is blank)
            ' "   at Ixrolia.Univers.Routines.Get_Calling_Program()" & vbCrLf & _
            '    "   at Ixrolia.Univers.Routines.Get_Common_Block_File()" & vbCrLf & _
            '    "   at UV911N76.Globals.Main()"
            Callstack = tec.Callstack
            CallStackLen = Callstack.Length
            i = 1
            calling_prog = "Unknown"
            Do While i <= CallStackLen - 9
                ' "   at " is six characters, so i+6 points at "UV". Frames from this library
                ' start with "Ixrolia" and are passed over.
                If Mid(Callstack, i, 8) = "   at UV" Then
                    i = i + 6
                    calling_prog = Mid(Callstack, i, 9)
                    i = i + 9
                    tfp = Mid(Callstack, i, 12)
                    ' Worked example with the frame "   at UV911N76.Globals.Main()": after
                    ' skipping "   at ", the next nine characters "UV911N76." become calling_prog.
                    ' The following twelve characters, "Globals.Main", hold a dot at position 8,
                    ' so the result is "UV911N76.Globals.".
                    j = InStr(tfp, ".")
                    If j > 0 Then calling_prog = calling_prog & Mid(tfp, 1, j)
                    Exit Do
                End If
                i = i + 1
            Loop
            Return calling_prog
        Catch ex As Exception
            ' Something is real bad wrong here.....
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Get_Calling_Program()")
            Return "Unknown"
        End Try
    End Function

    ''' <summary>
    ''' Rewrites all nine block-file lines from z_cbf_param after storing z_IOMsg in slot 8. It uses
    ''' the z_start_in_path and z_lsn set by Get_Common_Block_File, so it must run after that
    ''' loader.
    ''' </summary>
    Public Function Put_Common_Block_File()
        ' ********************************************************************************
        ' The Common Block File is no longer used for written status
        ' It is only used for parameters to start the program.
        '
        ' Return Nothing - all is well
        ' All others - error condition
        ' ********************************************************************************
        Dim temp_string As String = Nothing
        Dim common_block_name As String
        Dim common_block_pathfile As String
        Dim m As Integer
        Dim objWriter As IO.StreamWriter
        z_cbf_param(8) = z_IOMsg
        common_block_name = "U000N" & z_lsn
        common_block_pathfile = z_start_in_path & "\" & common_block_name
        Try
            ' The old file is deleted before the new one is written, so an error during writing
            ' leaves no block file. The caller then gets the error string.
            If System.IO.File.Exists(common_block_pathfile) Then System.IO.File.Delete(common_block_pathfile)
            objWriter = New IO.StreamWriter(common_block_pathfile)
            For m = 0 To 8
                objWriter.WriteLine(z_cbf_param(m))
            Next
            objWriter.Close()
            Return Nothing
        Catch ex As Exception
            ' Something is real bad wrong here.....
            calling_prog = Get_Calling_Program()
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "Put_Common_Block_File() Calling Program=" & calling_prog)
            Return "Error as Exception"
        End Try

    End Function

    ''' <summary>
    ''' Precedence is the built-in "Courier New", then PRINT_FONT from the SYSTEM section of
    ''' SYSTEM.INI in the exe path, then PRINT_FONT from UNIVERS.INI in the start-in folder. With
    ''' Arial only in SYSTEM.INI the result is Arial; with neither file naming a font it is Courier
    ''' New.
    ''' </summary>
    Public Function Get_Print_Font()
        ' This function gets the default report printing font for print previews and  for printing.
        Dim print_font As String = "Courier New"
        Dim temp_types As String
        temp_types = GetIniFileParm(z_exe_path & system_ini, "SYSTEM", "PRINT_FONT")
        If temp_types IsNot Nothing Then print_font = temp_types
        If z_start_in_path Is Nothing Then z_start_in_path = CurDir()
        ' A missing SYSTEM.INI only shows a message box, but a missing UNIVERS.INI makes
        ' Get_Univers_Parameter_File throw, and this function does not catch that.
        temp_types = Get_Univers_Parameter_File(z_start_in_path, univers_ini, "PRINT_FONT")
        If temp_types IsNot Nothing Then print_font = temp_types
        Return print_font
    End Function

#End Region

#Region " Utility Routines "
    ''' <summary>
    ''' Keeps the length and swaps each null for a space, so "AB" followed by two nulls becomes "AB"
    ''' followed by two spaces. Pad_With_Nulls does the reverse before data goes back to a table.
    ''' </summary>
    Public Shared Function WipeOut(ByVal TextFields As String) As String

        '	Replaces Null with Blanks
        ' For some reason, Btrieve will return nulls and these need to be replaced with blanks
        ' before sending back out to the Btrieve files. Otherwise, the data will be truncated
        Dim BlanksBuilddr As New StringBuilder

        For i As Integer = 1 To Len(TextFields)
            If Mid(TextFields, i, 1) = vbNullChar Then
                BlanksBuilddr.Append(" ")
            Else
                BlanksBuilddr.Append(Mid(TextFields, i, 1))
            End If
        Next

        Return BlanksBuilddr.ToString

    End Function

    ''' <summary>
    ''' Trailing spaces are trimmed first, then nulls are added up to lgth. "ABC  " with lgth 6
    ''' becomes "ABC" plus three nulls. Text longer than lgth after trimming is returned whole, not
    ''' cut.
    ''' </summary>
    Public Shared Function Pad_With_Nulls(ByVal txt As String, ByVal lgth As Integer) As String

        ' For some reason, Btrieve needs a string end with nulls to make it known where the end
        ' of the record is, otherwise it basically ignores it.

        Dim temp As New StringBuilder(RTrim(txt))
        For i As Integer = temp.Length To lgth - 1
            temp.Append(vbNullChar)
        Next

        Return temp.ToString

    End Function

    ''' <summary>
    ''' Only the characters 0 to 9 pass. "12a" fails at its third character, and signs, points and
    ''' spaces fail as well. An empty string returns True because the loop never runs.
    ''' </summary>
    Public Shared Function Check_Numeric(ByVal txt As String) As Boolean

        ' Function loops thru each character and determines if it is numeric, 0 thru 9

        Check_Numeric = True

        For i As Integer = 1 To txt.Length
            If Not (Asc(Mid(txt, i, 1)) >= Asc("0") And _
                  Asc(Mid(txt, i, 1)) <= Asc("9")) Then
                Return False
            End If
        Next

    End Function

    ''' <summary>
    ''' Finds param_id in a text file in start_in_path and returns its value, or Nothing when no
    ''' line matches. param_id must be passed in upper case, because only the file text is
    ''' upper-cased before comparing. A missing file throws ApplicationException, and read errors
    ''' are logged and rethrown.
    ''' </summary>
    Public Function Get_Univers_Parameter_File(ByVal start_in_path As String, _
           ByVal param_file_name As String, _
           ByVal param_id As String) As String
        Dim line_count As Integer
        Dim param_file_pathfile As String
        Dim temp_string As String = Nothing
        Dim the_length As Integer
        the_length = Len(start_in_path)
        ' "D:\UV" and "D:\UV\" give the same path, because a backslash is added only when one is
        ' missing.
        If Mid(start_in_path, the_length, 1) = "\" Then
            param_file_pathfile = start_in_path & param_file_name
        Else
            param_file_pathfile = start_in_path & "\" & param_file_name
        End If
        If IO.File.Exists(param_file_pathfile) Then
            Try
                Dim objReader As New System.IO.StreamReader(param_file_pathfile)
                Dim temp_line As String = Nothing
                Do While objReader.Peek() >= 0
                    temp_line = objReader.ReadLine
                    ' This fixed-column test compares at most ten characters. An id of exactly ten
                    ' characters, such as PRINT_FONT, takes its value from column 11 onward; a
                    ' shorter id matches only a line that is exactly the id. A match here does not
                    ' end the scan, so a later line can replace the value.
                    If Mid(temp_line, 1, 10).ToUpper = param_id Then
                        temp_string = Mid(temp_line, 11)
                    End If
                    line_count = InStr(temp_line, "=")
                    If line_count > 0 Then
                        ' For "PRINT_FONT=Arial " the test above first yields "=Arial ", then this
                        ' test yields "Arial" and ends the scan. The key must sit directly before
                        ' "=", since "PRINT_FONT =Arial" leaves a space in the key and does not
                        ' match.
                        If param_id = Left(temp_line, line_count - 1).ToUpper Then
                            temp_string = RTrim(Mid(temp_line, line_count + 1))
                            Exit Do
                        End If
                    End If
                Loop
                objReader.Close()
            Catch ex As Exception
                ' Something is real bad wrong here.....
                My.Application.Log.WriteException(ex, TraceEventType.Critical, "Get_Univers_Parameter_File() " & param_file_name & "-->" & param_id)
                Throw
            End Try
        Else
            Throw New ApplicationException("Univers Parameter File " & param_file_name & " was not found.")
        End If
        Return temp_string
    End Function

    ''' <summary>
    ''' Reads vg_file_name from the CAT subfolder of vg_path and returns the text from column 7,
    ''' right-trimmed, of the first line whose first three characters match vg_id in upper case. For
    ''' "ABC   value  " with vg_id "ABC" the result is "value". A missing file throws; read errors
    ''' are logged and Nothing is returned.
    ''' </summary>
    Public Function Get_VG_File(ByVal vg_path, _
           ByVal vg_file_name, _
           ByVal vg_id)
        Dim vg_file_pathfile As String
        Dim temp_string As String = Nothing
        Dim temp_line As String
        vg_file_pathfile = vg_path & "\CAT\" & vg_file_name
        If IO.File.Exists(vg_file_pathfile) Then
            Try
                Dim objReader As New System.IO.StreamReader(vg_file_pathfile)
                temp_line = Nothing
                Do While objReader.Peek() >= 0
                    temp_line = objReader.ReadLine
                    If Mid(temp_line, 1, 3).ToUpper = vg_id Then
                        temp_string = RTrim(Mid(temp_line, 7))
                        Exit Do
                    End If
                Loop
                objReader.Close()
            Catch ex As Exception
                calling_prog = Get_Calling_Program()
                My.Application.Log.WriteException(ex, TraceEventType.Error, "Get_VG_File() Calling Program=" & calling_prog)
            End Try
        Else
            Throw New ApplicationException("Univers VG File " & vg_file_pathfile & " was not found.")
        End If
        Return temp_string
    End Function


#Region " Data Conversion Routines "

    '******************************************************************************************
    ' IMPORTANT INFO
    '******************************************************************************************
    ' Chr() and Asc() deal with one byte only
    ' Therefore, store data as the byte and 128 in MSB
    ' For instance, value 32768 is stored as (0 + 128), (0 + 0)
    '		value 65535 is stored as (255 - 128), (99 + 0)
    '		value 32769 is stored as (1 + 128), (0 + 0)
    '		value 131071 is stored as (255 + 128), (99 + 128)
    ' For instance, value 1000 is stored as (1000 - (3 * 256)), 3
    '		value 150 is stored as (150 - (0 * 256)), 0
    '		value 750000 is stored as (750000 - (2929 * 256)), 2929
    '******************************************************************************************
    Private Const b_lowest_value As Short = -32768

    ''' <summary>
    ''' Worked example with 1000: LSB = 1000 Mod 256 = 232, 1000 / 256 = 3.90625, 232 / 256 =
    ''' 0.90625, and their difference gives MSB 3, so the result is Chr(232) &amp; Chr(3). A
    ''' negative value gives a negative remainder that a Byte cannot hold, and the catch then
    ''' returns two Chr(0) characters.
    ''' </summary>
    Public Shared Function Convert_Short_To_2Bytes(ByVal short_value As Short) As String
        Dim MSB As Byte
        Dim LSB As Byte
        Dim LSB_Temp_Real As Single
        Dim LSB_Temp_Integer As Single
        Try
            LSB = short_value Mod 256
            LSB_Temp_Real = short_value / 256
            LSB_Temp_Integer = LSB / 256
            MSB = LSB_Temp_Real - LSB_Temp_Integer
            Convert_Short_To_2Bytes = Chr(LSB) & Chr(MSB)
        Catch
            Convert_Short_To_2Bytes = Chr(0) & Chr(0)
        End Try
    End Function

    ''' <summary>
    ''' The first four characters become byte values through Asc and are read in BitConverter's
    ''' machine byte order. This undoes Convert_Single_to_String. The string must hold at least four
    ''' characters, because Asc of the empty text Mid returns past the end throws.
    ''' </summary>
    Public Shared Function Convert_String_to_Single(ByVal temp_single_string As String) As Single
        Dim temp_byte_array(3) As Byte
        For i As Integer = 0 To 3
            temp_byte_array(i) = Asc(Mid(temp_single_string, i + 1, 1))
        Next
        Return BitConverter.ToSingle(temp_byte_array, 0)
    End Function

    ''' <summary>
    ''' Each of the four bytes becomes one character through Chr. In little-endian order 1.0 gives
    ''' the codes 0, 0, 128 and 63.
    ''' </summary>
    Public Shared Function Convert_Single_to_String(ByVal temp_single As Single) As String
        Dim temp_byte_array(3) As Byte
        Dim string_result As String = Nothing
        temp_byte_array = BitConverter.GetBytes(temp_single)
        For i As Integer = 0 To 3
            string_result = string_result & Chr(temp_byte_array(i))
        Next
        Return string_result
    End Function

    ''' <summary>
    ''' The same as Convert_Single_to_String with eight bytes. In little-endian order 1.0 gives the
    ''' codes 0, 0, 0, 0, 0, 0, 240 and 63.
    ''' </summary>
    Public Shared Function Convert_Double_to_String(ByVal temp_double As Double) As String
        Dim temp_byte_array(7) As Byte
        Dim string_result As String = Nothing
        temp_byte_array = BitConverter.GetBytes(temp_double)
        For i As Integer = 0 To 7
            string_result = string_result & Chr(temp_byte_array(i))
        Next
        Return string_result
    End Function

    ''' <summary>
    ''' Undoes Convert_Double_to_String and needs at least eight characters.
    ''' </summary>
    Public Shared Function Convert_String_to_Double(ByVal temp_double_string As String) As Double
        Dim temp_byte_array(7) As Byte
        For i As Integer = 0 To 7
            temp_byte_array(i) = Asc(Mid(temp_double_string, i + 1, 1))
        Next
        Return BitConverter.ToDouble(temp_byte_array, 0)
    End Function

    ''' <summary>
    ''' Reads two bytes, low byte first. When the high byte is 128 or more, the result is -32768 +
    ''' LSB + (high - 128) * 256, which matches two's complement. Codes 232 and 3 give 1000; 212 and
    ''' 254 give 212 + 126 * 256 - 32768 = -300; 255 and 255 give -1; 0 and 128 give -32768.
    ''' </summary>
    Public Shared Function Convert_String_to_Integer(ByVal temp_integer_string As String) As Short
        Dim LSB As Short
        Dim MSB As Short
        Dim base_integer As Short
        Dim temp_integer As Short
        ' Chr() and Asc() deal with one byte only
        ' Therefore, store data as the byte and 128 in MSB
        ' For instance, value 32768 is stored as (0 + 128), (0 + 0)
        '		value 65535 is stored as (255 - 128), (99 + 0)
        '		value 32769 is stored as (1 + 128), (0 + 0)
        '		value 131071 is stored as (255 + 128), (99 + 128)
        ' For instance, value 1000 is stored as (1000 - (3 * 256)), 3
        '		value 150 is stored as (150 - (0 * 256)), 0
        '		value 750000 is stored as (750000 - (2929 * 256)), 2929
        base_integer = b_lowest_value
        LSB = Asc(Mid(temp_integer_string, 1, 1))
        If Asc(Mid(temp_integer_string, 2, 1)) > 127 Then
            MSB = Asc(Mid(temp_integer_string, 2, 1)) - 128
            temp_integer = base_integer + (LSB + (MSB * 256))
        Else
            temp_integer = LSB + (Asc(Mid(temp_integer_string, 2, 1)) * 256)
        End If
        Return temp_integer
    End Function

    ''' <summary>
    ''' Positive values split into a low and a high byte: 1000 gives 232 and 3. Negative values
    ''' produce the two's-complement pair: -1 gives 255, 255 and -300 gives 212, 254.
    ''' Convert_String_to_Integer turns either pair back into the same number.
    ''' </summary>
    Public Shared Function Convert_Integer_to_String(ByVal temp_integer As Short) As String
        Dim LSB As Byte
        Dim MSB As Byte
        Dim temp_string As String = " "
        Dim temp_integer_neg As Integer
        Dim result_integer As Integer
        If temp_integer = 0 Then
            temp_string = Chr(0) & Chr(0)
        Else
            If temp_integer > 0 Then
                MSB = temp_integer \ 256
                LSB = temp_integer - (MSB * 256)
                temp_string = Chr(LSB) & Chr(MSB)
            Else
                temp_integer_neg = temp_integer * -1
                MSB = temp_integer_neg \ 256
                ' Exact multiples of 256 need both corrections. For -256, MSB drops from 1 to 0,
                ' the low byte works out as 256 - (256 - 0) = 0, and the high byte as 255 - 1 + 1
                ' = 255. For -32768 the same steps give 0 and 128.
                If (temp_integer Mod 256) = 0 Then MSB = MSB - 1
                result_integer = MSB * 256
                result_integer = temp_integer_neg - result_integer
                result_integer = 256 - result_integer
                MSB = 255 - (temp_integer_neg \ 256)
                If (temp_integer Mod 256) = 0 Then MSB = MSB + 1
                temp_string = Chr(result_integer) & Chr(MSB)
            End If
        End If
        Return temp_string
    End Function


    ''' <summary>
    ''' Takes the first four characters as a 32-bit integer in BitConverter order. The codes 112,
    ''' 17, 1 and 0 give 70000 on little-endian hardware.
    ''' </summary>
    Public Shared Function Convert_String_to_True_Integer(ByVal temp_integer_string As String) As Integer
        Dim temp_byte_array(3) As Byte
        For i As Integer = 0 To 3
            temp_byte_array(i) = Asc(Mid(temp_integer_string, i + 1, 1))
        Next
        Return BitConverter.ToInt32(temp_byte_array, 0)
    End Function

    ''' <summary>
    ''' Undoes Convert_String_to_True_Integer: 70000 becomes the codes 112, 17, 1 and 0.
    ''' Btrieve_Insert and Update_Last_PPN reorder these bytes for their 3-byte fields.
    ''' </summary>
    Public Shared Function Convert_True_Integer_to_String(ByVal temp_integer As Integer) As String
        Dim temp_byte_array(3) As Byte
        Dim string_result As String = Nothing
        temp_byte_array = BitConverter.GetBytes(temp_integer)
        For i As Integer = 0 To 3
            string_result = string_result & Chr(temp_byte_array(i))
        Next
        Return string_result
    End Function

    ''' <summary>
    ''' Two upper-case hex digits per character, with a zero added in front when needed, so Chr(10)
    ''' &amp; "A" gives "0A41". An empty string returns Nothing.
    ''' </summary>
    Public Shared Function Convert_String_to_Hex(ByVal temp_string As String) As String
        Dim temp_hex As String
        Convert_String_to_Hex = Nothing
        For i As Integer = 1 To Len(temp_string)
            temp_hex = Hex(Asc(Mid(temp_string, i, 1)))
            If Len(temp_hex) = 1 Then
                temp_hex = "0" & temp_hex
            End If
            Convert_String_to_Hex = Convert_String_to_Hex & temp_hex
        Next
    End Function

    ''' <summary>
    ''' Section and key are matched without regard to case or surrounding spaces. With "[System]"
    ''' followed by "print_font = Arial", asking for "system" and "PRINT_FONT" gives "Arial". A
    ''' missing file shows a message box and returns Nothing; it does not stop the program.
    ''' </summary>
    Public Function GetIniFileParm(ByVal IniFile As String _
                , ByVal Section As String _
                , ByVal Parm As String) As Object
        ' ***************************************************************************** 
        ' This function iterrogates an .INI file for a specific section and parm
        '
        ' If the parm exists, it returns the value
        ' If the parm does not exist, it returns null
        '
        Dim Reader As System.IO.StreamReader
        Dim Record As String
        Dim Pos As Integer
        Dim ParmOut As Object = Nothing
        Try
            Section = "[" & UCase(Trim(Section)) & "]"
            Parm = UCase(Trim(Parm))
            If Not System.IO.File.Exists(IniFile) Then
                calling_prog = Get_Calling_Program()
                MsgBox("Univers Parameter File " & Chr(13) & Chr(34) & IniFile & Chr(34) & Chr(13) & _
                    " doesnt exist.  ABORTING" & Chr(13) & "Calling Program=" & calling_prog, MsgBoxStyle.Critical)
            Else
                Reader = New System.IO.StreamReader(IniFile)
                Record = Nothing
                Do While Reader.Peek() >= 0
                    Record = Reader.ReadLine
                    If Section = UCase(Trim(Record)) Then Exit Do
                Loop
                ' Peek below zero means the section header was never found, or was the last line
                ' of the file, so there is nothing to search.
                If Reader.Peek() < 0 Then
                    ParmOut = Nothing
                    Reader.Close()
                Else
                    Record = Nothing
                    Do While Reader.Peek() >= 0
                        Record = Reader.ReadLine
                        Record = Trim(Record)
                        ' It does not have a valid parameter if a new section starts
                        If Mid(Record, 1, 1) = "[" Then
                            ParmOut = Nothing
                            Reader.Close()
                            Exit Try
                        End If
                        Pos = InStr(Record, "=")
                        If Pos <> 0 Then
                            ' Each line is trimmed as a whole, the key is upper-cased and
                            ' right-trimmed, and the value is left-trimmed, so spaces around "="
                            ' do not matter here.
                            If Parm = UCase(RTrim(Mid(Record, 1, Pos - 1))) Then
                                Reader.Close()
                                ParmOut = LTrim(Mid(Record, Pos + 1))
                                Exit Try
                            End If
                        End If
                    Loop
                    ParmOut = Nothing
                    Reader.Close()
                End If
            End If
        Catch ex As Exception
            ' Errors are shown in a message box instead of being raised. ParmOut is still Nothing
            ' at this point, so the caller gets Nothing.
            calling_prog = Get_Calling_Program()
            MsgBox("Get_Univers_Parameter_File rtn failed: " & Chr(13) & _
                    ex.ToString & Chr(13) & "Calling Program=" & calling_prog, MsgBoxStyle.Critical)
        End Try
        Return ParmOut
    End Function
#End Region

#Region " New Btrieve Routines "

#Region " Class Level Dimensions "
    ''' <summary>
    ''' Filled by Get_Calling_Program in the error handlers. The method itself works with a local of
    ''' the same name, so it does not touch this field.
    ''' </summary>
    Private calling_prog As String
    ''' <summary>
    ''' b_initialized becomes True once Process_NC_Data has loaded the table layout, so each
    ''' instance reads the layout only once. b_opened is True between a successful open and the
    ''' matching close. The write routines do nothing at all while it is False.
    ''' </summary>
    Dim b_initialized As Boolean = False
    Dim b_opened As Boolean = False
    ''' <summary>
    ''' Record buffers indexed by table number 1 to 9; index 0 is only ever cleared.
    ''' Btrieve_Normal_Read, Btrieve_Direct_Read and Btrieve_DG_Direct_Read clear every buffer
    ''' before their read, so records from an earlier read are lost.
    ''' </summary>
    Public DBuf(9) As String
    ''' <summary>
    ''' Status of the last Btrv call, where 0 means success. The read routines treat 9 as end of
    ''' file and 4 as record not found.
    ''' </summary>
    Public BStat As Short
    Dim b_found_count As Integer
    ''' <summary>
    ''' Table numbers of the tables in use; a zero entry is an unused slot. The open loops and
    ''' Btrieve_Close cover indexes 0 to 8, while the series loops in Btrieve_Update and
    ''' Btrieve_Normal_Read cover 1 to 8, so a table listed only at index 0 is opened and closed but
    ''' never read or updated as a series table.
    ''' </summary>
    Public card_type(8) As Byte
    ''' <summary>
    ''' These arrays are indexed by table number 1 to 9. Process_NC_Data fills the file names,
    ''' four-character table names and record lengths from the layout header.
    ''' </summary>
    Public b_univers_db(9) As Btrv
    Public b_univers_file(9) As String
    Public b_univers_table(9) As String
    Public b_univers_table_len(9) As Short
    ''' <summary>
    ''' Indexed by key number 1 to 8 and loaded by Process_NC_Data. Btrieve key numbers start at
    ''' zero, so each call passes the index minus one.
    ''' </summary>
    Public b_univers_base_keylen(8) As Byte
    Public b_univers_base_keyitem(8) As Byte
    Dim b_univers_base_keyattr(8) As Byte
    Dim b_univers_tot_typ As Byte
    Dim b_which_key As Integer
    Dim b_which_table As Integer
    Dim BTable As String
    ''' <summary>
    ''' BKey and the other B fields hold the parameters of the current call and keep their values
    ''' between calls. Btrieve_Update and the base-record branch of Btrieve_Insert pass whatever key
    ''' the previous call left in BKey.
    ''' </summary>
    Dim BKey As String
    Dim BKeyPrev As String
    Dim BKeyLen As Short
    Dim BKeyNum As Short
    Dim BLen As Short
    Dim BOper As Short
    Dim data_path As String
#End Region

    ''' <summary>
    ''' Closes each table named in card_type. If any close returns a nonzero status, it shows a
    ''' message, sets Abort to -1 and returns with b_opened still True. When all succeed it sets
    ''' EOFile to -1 and b_opened to False, so the next read reopens the tables and counts the
    ''' records again.
    ''' </summary>
    Public Sub Btrieve_Close(ByRef Abort, ByRef EOFile)
        Try
            If b_opened = False Then Exit Sub
            For i As Integer = 0 To 8
                If card_type(i) <> 0 Then
                    BStat = b_univers_db(card_type(i)).Close
                    If BStat <> 0 Then
                        MsgBox("Failed Btrieve Close of " & b_univers_table(card_type(i)))
                        Abort = -1
                        Exit Sub
                    End If
                End If
            Next
            EOFile = -1
            b_opened = False
        Catch ex As Exception
            MsgBox("Btrieve_Close rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes DBuf(1) back to table 1 with operation 3 (Btrieve Update), using key u011_key_nr.
    ''' When byte 123 of temp_selfil_line is zero, it also updates each series table in card_type
    ''' from its own buffer. b_series_card_present reports whether any series update returned status
    ''' 0.
    ''' </summary>
    Public Sub Btrieve_Update(ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef temp_selfil_line _
                , ByRef b_series_card _
                , ByRef b_series_card_present)
        Try
            If b_opened = False Then Exit Sub
            BOper = 3
            b_which_table = 1
            b_which_key = u011_key_nr
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            BKeyLen = b_univers_base_keylen(b_which_key)
            BKeyNum = b_which_key - 1
            b_found_count = 0
            BStat = b_univers_db(1).BtrvCall(BOper, DBuf(1), BLen, BKey, BKeyNum)
            b_series_card_present = False
            If Asc(Mid(temp_selfil_line, 123, 1)) = 0 Then   ' Accepts an update for both fields
                For i As Integer = 1 To 8
                    ' Add Series cards
                    If card_type(i) <> 0 Then
                        BOper = 3
                        BTable = b_univers_table(card_type(i))
                        BLen = b_univers_table_len(card_type(i))
                        ' A series key is six bytes: Chr(1), the first three bytes of the base
                        ' record, the series card number and the table number. With base bytes 1,
                        ' 17, 112, series 2 and table 4, the key is Chr(1) & Chr(1) & Chr(17) &
                        ' Chr(112) & Chr(2) & Chr(4).
                        BKey = Chr(1) & Mid(DBuf(1), 1, 3) & Chr(b_series_card) & Chr(card_type(i))
                        BKeyLen = 6
                        BKeyNum = 0
                        b_which_table = card_type(i)
                        BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), BLen, BKey, BKeyNum)
                        If BStat = 0 Then b_series_card_present = True
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Btrieve_Update rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the layout on first use, opens all nine tables and runs operation 15 (Btrieve Stat) on
    ''' each, leaving each result in DBuf of that table. Btrieve_Stat_Close is its matching close.
    ''' </summary>
    Public Sub Btrieve_Stat()
        Try
            If b_initialized = False Then
                data_path = z_data_path
                If Not data_path.EndsWith("\") Then data_path = data_path & "\"
                lsn = z_lsn
                Process_NC_Data()
                b_initialized = True
            End If
            ' This opens all nine tables whether or not card_type lists them. The first failure
            ' closes the tables opened before it, stops the loop and leaves b_opened False.
            For i As Integer = 1 To 9
                b_univers_db(i) = New Btrv(b_univers_file(i))
                BStat = b_univers_db(i).Bstat
                If BStat <> 0 Then
                    For j As Integer = 1 To i - 1 : b_univers_db(j).Close() : Next j
                    MsgBox("Failed Btrieve Open of " & b_univers_table(i))
                    Exit Sub
                End If
            Next
            b_opened = True
            For i As Integer = 1 To 9
                b_which_table = i
                BTable = b_univers_table(i)
                BLen = b_univers_table_len(i)
                ' Table 1 gets a zero-filled key as long as key 2, and the other tables one as
                ' long as key 1. The key number passed is -1.
                If i = 1 Then
                    BKeyLen = b_univers_base_keylen(2)
                    BKey = StrDup(b_univers_base_keylen(2), vbNullChar)
                Else
                    BKeyLen = b_univers_base_keylen(1)
                    BKey = StrDup(b_univers_base_keylen(1), vbNullChar)
                End If
                BKeyNum = -1
                b_found_count = 0
                BOper = 15
                BStat = b_univers_db(i).BtrvCall(BOper _
                    , DBuf(i) _
                    , BLen _
                    , BKey _
                    , BKeyNum)
            Next
        Catch ex As Exception
            MsgBox("Btrieve_Stat rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes all nine tables that Btrieve_Stat opened. It stops at the first failure with b_opened
    ''' still True. Btrieve_Close would close only the tables listed in card_type.
    ''' </summary>
    Public Sub Btrieve_Stat_Close()
        Try
            If b_opened = False Then Exit Sub
            For i As Integer = 1 To 9
                BStat = b_univers_db(i).Close
                If BStat <> 0 Then
                    MsgBox("Failed Btrieve Close of " & b_univers_table(i))
                    Exit Sub
                End If
            Next
            b_opened = False
        Catch ex As Exception
            MsgBox("Btrieve_Stat_Close rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts with operation 2 (Btrieve Insert). When import_field2_card is 1, it adds a new base
    ''' record under the next number from the system parameter file. Otherwise it adds a series
    ''' record to table import_field2_card that is tied to the base record already in DBuf(1).
    ''' b_ppn_addr1 to b_ppn_addr9 give the 1-based position of the 4-byte number field in each
    ''' table's record.
    ''' </summary>
    Public Sub Btrieve_Insert(ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef temp_selfil_line _
                , ByRef b_series_card _
                , ByRef b_series_card_present _
                , ByRef import_field2_card _
                , ByVal b_ppn_addr1 _
                , ByVal b_ppn_addr2 _
                , ByVal b_ppn_addr3 _
                , ByVal b_ppn_addr4 _
                , ByVal b_ppn_addr5 _
                , ByVal b_ppn_addr6 _
                , ByVal b_ppn_addr7 _
                , ByVal b_ppn_addr8 _
                , ByVal b_ppn_addr9)
        Dim ppn_nr As Integer
        Dim ppn_nr_byte As String
        Dim ppn_nr_3byte As String
        Dim b_ppn_addr(9) As Short
        Try
            If b_opened = False Then Exit Sub
            b_ppn_addr(1) = b_ppn_addr1
            b_ppn_addr(2) = b_ppn_addr2
            b_ppn_addr(3) = b_ppn_addr3
            b_ppn_addr(4) = b_ppn_addr4
            b_ppn_addr(5) = b_ppn_addr5
            b_ppn_addr(6) = b_ppn_addr6
            b_ppn_addr(7) = b_ppn_addr7
            b_ppn_addr(8) = b_ppn_addr8
            b_ppn_addr(9) = b_ppn_addr9
            b_series_card_present = False
            If import_field2_card = 1 Then
                ppn_nr = Get_Last_PPN() + 1
                ' Worked example with number 70000: the four bytes are 112, 17, 1 and 0. The first
                ' three reversed, 1, 17, 112, become the leading key bytes of DBuf(1), the same
                ' order GetPPNStr produces. All four bytes in original order go at b_ppn_addr(1).
                ppn_nr_byte = Convert_True_Integer_to_String(ppn_nr)
                ppn_nr_3byte = Mid(ppn_nr_byte, 3, 1)
                ppn_nr_3byte = ppn_nr_3byte & Mid(ppn_nr_byte, 2, 1)
                ppn_nr_3byte = ppn_nr_3byte & Mid(ppn_nr_byte, 1, 1)
                Mid(DBuf(1), 1, 3) = ppn_nr_3byte
                Mid(DBuf(1), b_ppn_addr(1), 4) = ppn_nr_byte

                BOper = 2
                b_which_table = 1
                b_which_key = u011_key_nr
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKeyNum = b_which_key - 1
                BStat = b_univers_db(1).BtrvCall(BOper _
                    , DBuf(1) _
                    , BLen _
                    , BKey _
                    , BKeyNum)
                ' The stored counter advances only after the insert returns 0. A failed insert
                ' leaves the counter as it was, and the next call tries the same number again.
                If BStat = 0 Then Update_Last_PPN(ppn_nr)
            Else
                BOper = 2
                BTable = b_univers_table(import_field2_card)
                BLen = b_univers_table_len(import_field2_card)
                ' The series record takes its key and its 4-byte number from the base record, so
                ' DBuf(1) must hold that record, for example from a preceding read. The key is
                ' also written into the first six bytes of the series buffer.
                BKey = Chr(1) & Mid(DBuf(1), 1, 3) & Chr(b_series_card) & Chr(import_field2_card)
                Mid(DBuf(import_field2_card), 1, 6) = BKey
                Mid(DBuf(import_field2_card), b_ppn_addr(import_field2_card), 4) _
                    = Mid(DBuf(1), b_ppn_addr(1), 4)
                BKeyLen = 6
                BKeyNum = 0
                b_which_table = import_field2_card

                BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), BLen, BKey, BKeyNum)
                If BStat = 0 Then b_series_card_present = True
            End If
        Catch ex As Exception
            MsgBox("Btrieve_Insert rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts an empty series record with operation 2 into table import_field2_card. The buffer is
    ''' set to nulls of the table's length, and only the 6-byte key is written into it. The base
    ''' number comes from str_ppn, not from DBuf(1), and the 4-byte number field is not filled.
    ''' </summary>
    Public Sub Btrieve_Special_Insert(ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef temp_selfil_line _
                , ByRef b_series_card _
                , ByRef b_series_card_present _
                , ByRef import_field2_card _
                , ByVal b_ppn_addr1 _
                , ByVal b_ppn_addr2 _
                , ByVal b_ppn_addr3 _
                , ByVal b_ppn_addr4 _
                , ByVal b_ppn_addr5 _
                , ByVal b_ppn_addr6 _
                , ByVal b_ppn_addr7 _
                , ByVal b_ppn_addr8 _
                , ByVal b_ppn_addr9 _
                , ByVal str_ppn)

        Dim b_ppn_addr(9) As Short

        Try
            If b_opened = False Then Exit Sub
            b_ppn_addr(1) = b_ppn_addr1
            b_ppn_addr(2) = b_ppn_addr2
            b_ppn_addr(3) = b_ppn_addr3
            b_ppn_addr(4) = b_ppn_addr4
            b_ppn_addr(5) = b_ppn_addr5
            b_ppn_addr(6) = b_ppn_addr6
            b_ppn_addr(7) = b_ppn_addr7
            b_ppn_addr(8) = b_ppn_addr8
            b_ppn_addr(9) = b_ppn_addr9
            b_series_card_present = False

            BOper = 2
            BTable = b_univers_table(import_field2_card)
            BLen = b_univers_table_len(import_field2_card)
            DBuf(import_field2_card) = StrDup(BLen, Chr(0))
            ' str_ppn must be exactly three characters to keep the key at six bytes, such as the
            ' result of GetPPNStr.
            BKey = "" & Chr(1) & str_ppn & Chr(b_series_card) & Chr(import_field2_card)
            Mid(DBuf(import_field2_card), 1, 6) = BKey
            BKeyLen = 6
            BKeyNum = 0
            b_which_table = import_field2_card

            BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), BLen, BKey, BKeyNum)
            If BStat = 0 Then
                b_series_card_present = True
            End If

        Catch ex As Exception
            MsgBox("Btrieve_Special_Insert rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one base record with the caller's op_code and key u011_key_nr, then reads the matching
    ''' record from each series table in card_type with operation 5 (Btrieve Get Equal). The first
    ''' call loads the layout, opens the listed tables and counts the base records. If any open
    ''' fails, the tables opened before it are closed and Abort is set to -1.
    ''' </summary>
    Public Sub Btrieve_Normal_Read(ByRef op_code _
                , ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef b_max_base_rcds _
                , ByRef record_not_found _
                , ByRef b_series_card _
                , ByRef b_series_card_present)
        Try
            If b_initialized = False Then
                Abort = 0
                EOFile = 0
                data_path = z_data_path
                If Not data_path.EndsWith("\") Then data_path = data_path & "\"
                lsn = z_lsn
                Process_NC_Data()
                b_initialized = True
            End If
            If b_opened = False Then
                For i As Integer = 0 To 8
                    If card_type(i) <> 0 Then
                        Dim card_index As Byte = card_type(i)
                        b_univers_db(card_index) = New Btrv(b_univers_file(card_index))
                        BStat = b_univers_db(card_index).Bstat
                        If BStat <> 0 Then
                            For j As Integer = 0 To i - 1
                                If card_type(j) <> 0 Then b_univers_db(card_type(j)).Close()
                            Next j
                            MsgBox("Failed Btrieve Open of " & b_univers_table(card_type(i)))
                            Abort = -1
                            Exit Sub
                        End If
                    End If
                Next
                b_opened = True
                b_which_table = 1
                b_which_key = u011_key_nr
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                BKeyLen = b_univers_base_keylen(b_which_key)
                ' The search key is the first BKeyLen characters of u011_low_value, so the caller
                ' must supply at least the full key length.
                BKey = Mid(u011_low_value, 1, BKeyLen)
                BKeyNum = b_which_key - 1
                b_found_count = 0
                BOper = 15
                b_univers_db(1).BtrvCall(BOper _
                        , DBuf(1) _
                        , BLen _
                        , BKey _
                        , BKeyNum)
                ' The record count is read from bytes 7 to 9 of the Stat buffer, taken as b7 +
                ' b8*256 + b9*65536. For example, bytes 16, 1, 2 give 131344. It is set only on the
                ' call that opens the tables; later calls leave b_max_base_rcds unchanged.
                b_max_base_rcds = Asc(Mid(DBuf(1), 7, 1))
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 8, 1)) * 256)
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 9, 1)) * 65536)
            End If
            BOper = op_code
            b_which_table = 1
            b_which_key = u011_key_nr
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            BKeyLen = b_univers_base_keylen(b_which_key)
            BKey = Mid(u011_low_value, 1, BKeyLen)
            BKeyNum = b_which_key - 1
            For i As Integer = 0 To 9
                DBuf(i) = Nothing
            Next
            record_not_found = False
            BStat = b_univers_db(1).BtrvCall(BOper _
                , DBuf(1) _
                , BLen _
                , BKey _
                , BKeyNum)
            ' Status 9 (end of file) clears the buffers and calls Btrieve_Close, which sets EOFile
            ' to -1 and b_opened to False. Status 4 (not found) returns before any series read.
            ' Any other nonzero status still goes on to the series reads.
            If BStat = 9 Then
                For i As Integer = 0 To 9
                    DBuf(i) = Nothing
                Next
                Btrieve_Close(Abort, EOFile)
                Exit Sub
            ElseIf BStat = 4 Then
                record_not_found = True
                Exit Sub
            End If
            b_series_card_present = False
            ' b_series_card_present is True when at least one series read returns status 0. A
            ' series read that fails leaves no sign beyond BStat.
            For i As Integer = 1 To 8
                If card_type(i) <> 0 Then
                    BOper = 5
                    BTable = b_univers_table(card_type(i))
                    BLen = b_univers_table_len(card_type(i))
                    BKey = Chr(1) & Mid(DBuf(1), 1, 3) & Chr(b_series_card) & Chr(card_type(i))
                    BKeyLen = 6
                    BKeyNum = 0
                    b_which_table = card_type(i)
                    BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), BLen, BKey, BKeyNum)
                    If BStat = 0 Then b_series_card_present = True
                End If
            Next
        Catch ex As Exception
            MsgBox("Btrieve_Normal_Read rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a single table, number b_which_card, with the caller's op_code, after the same lazy
    ''' load and open as Btrieve_Normal_Read. It makes no series follow-up reads.
    ''' </summary>
    Public Sub Btrieve_Direct_Read(ByRef op_code _
                , ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef b_max_base_rcds _
                , ByRef record_not_found _
                , ByRef b_which_card)
        Try
            ' Abort = 0,              Task return condition
            ' EOFile = 0,             Task return condition
            If b_initialized = False Then
                Abort = 0
                EOFile = 0
                data_path = z_data_path
                If Not data_path.EndsWith("\") Then data_path = data_path & "\"
                lsn = z_lsn
                Process_NC_Data()
                b_initialized = True
            End If
            If b_opened = False Then
                For i As Integer = 0 To 8
                    If card_type(i) <> 0 Then
                        Dim card_index As Byte = card_type(i)
                        b_univers_db(card_index) = New Btrv(b_univers_file(card_index))
                        BStat = b_univers_db(card_index).Bstat
                        If BStat <> 0 Then
                            For j As Integer = 0 To i - 1
                                If card_type(j) <> 0 Then b_univers_db(card_type(j)).Close()
                            Next j
                            MsgBox("Failed Btrieve Open of " & b_univers_table(card_type(i)))
                            Abort = -1
                            Exit Sub
                        End If
                    End If
                Next
                b_opened = True
                b_which_table = 1
                b_which_key = u011_key_nr
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKey = Mid(u011_low_value, 1, BKeyLen)
                BKeyNum = b_which_key - 1
                b_found_count = 0
                BOper = 15
                BStat = b_univers_db(1).BtrvCall(BOper _
                        , DBuf(1) _
                        , BLen _
                        , BKey _
                        , BKeyNum)
                b_max_base_rcds = Asc(Mid(DBuf(1), 7, 1))
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 8, 1)) * 256)
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 9, 1)) * 65536)
            End If
            BOper = op_code
            b_which_table = b_which_card
            b_which_key = u011_key_nr
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            ' Table 1 uses base key u011_key_nr. Any other table uses the 6-byte series key as key
            ' 0, so u011_low_value must then hold the full six key bytes.
            If b_which_card = 1 Then
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKeyNum = b_which_key - 1
            Else
                BKeyLen = 6
                BKeyNum = 0
            End If
            BKey = Mid(u011_low_value, 1, BKeyLen)
            For i As Integer = 0 To 9
                DBuf(i) = Nothing
            Next
            record_not_found = False
            BStat = b_univers_db(b_which_table).BtrvCall(BOper _
                , DBuf(b_which_table) _
                , BLen _
                , BKey _
                , BKeyNum)
            If BStat = 9 Then
                For i As Integer = 0 To 9
                    DBuf(i) = Nothing
                Next
                Btrieve_Close(Abort, EOFile)
                Exit Sub
            ElseIf BStat = 4 Then
                record_not_found = True
            End If
        Catch ex As Exception
            MsgBox("Btrieve_Direct_Read rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Btrieve_Direct_Read except at end of file.
    ''' </summary>
    Public Sub Btrieve_DG_Direct_Read(ByRef op_code _
                , ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef b_max_base_rcds _
                , ByRef record_not_found _
                , ByRef b_which_card)
        Try
            ' Abort = 0,              Task return condition
            ' EOFile = 0,             Task return condition
            If b_initialized = False Then
                Abort = 0
                EOFile = 0
                data_path = z_data_path
                If Not data_path.EndsWith("\") Then data_path = data_path & "\"
                lsn = z_lsn
                Process_NC_Data()
                b_initialized = True
            End If
            If b_opened = False Then
                For i As Integer = 0 To 8
                    If card_type(i) <> 0 Then
                        Dim card_index As Byte = card_type(i)
                        b_univers_db(card_index) = New Btrv(b_univers_file(card_index))
                        BStat = b_univers_db(card_index).Bstat
                        If BStat <> 0 Then
                            For j As Integer = 0 To i - 1
                                If card_type(j) <> 0 Then b_univers_db(card_type(j)).Close()
                            Next j
                            MsgBox("Failed Btrieve Open of " & b_univers_table(card_type(i)))
                            Abort = -1
                            Exit Sub
                        End If
                    End If
                Next
                b_opened = True
                b_which_table = 1
                b_which_key = u011_key_nr
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKey = Mid(u011_low_value, 1, BKeyLen)
                BKeyNum = b_which_key - 1
                b_found_count = 0
                BOper = 15
                BStat = b_univers_db(1).BtrvCall(BOper _
                        , DBuf(1) _
                        , BLen _
                        , BKey _
                        , BKeyNum)
                b_max_base_rcds = Asc(Mid(DBuf(1), 7, 1))
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 8, 1)) * 256)
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 9, 1)) * 65536)
            End If
            BOper = op_code
            b_which_table = b_which_card
            b_which_key = u011_key_nr
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            If b_which_card = 1 Then
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKeyNum = b_which_key - 1
            Else
                BKeyLen = 6
                BKeyNum = 0
            End If
            BKey = Mid(u011_low_value, 1, BKeyLen)
            For i As Integer = 0 To 9
                DBuf(i) = Nothing
            Next
            record_not_found = False
            BStat = b_univers_db(b_which_table).BtrvCall(BOper _
                , DBuf(b_which_table) _
                , BLen _
                , BKey _
                , BKeyNum)
            ' Unlike the other read routines, status 9 clears only this table's buffer and sets
            ' EOFile to -1 without closing. The tables stay open, so the caller can keep reading.
            If BStat = 9 Then
                DBuf(b_which_card) = Nothing
                EOFile = -1
                Exit Sub
            ElseIf BStat = 4 Then
                record_not_found = True
            End If
        Catch ex As Exception
            MsgBox("Btrieve_DG_Direct_Read rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same lazy load, open and key choice as Btrieve_Direct_Read, but the buffers are not cleared.
    ''' DBuf of b_which_card is passed to the caller's op_code as it stands, normally still holding
    ''' the record from the last read.
    ''' </summary>
    Public Sub Btrieve_Delete(ByRef op_code _
                , ByRef Abort _
                , ByRef EOFile _
                , ByRef u011_key_nr _
                , ByRef u011_low_value _
                , ByRef b_max_base_rcds _
                , ByRef record_not_found _
                , ByRef b_which_card)
        Try
            ' Abort = 0,              Task return condition
            ' EOFile = 0,             Task return condition
            If b_initialized = False Then
                Abort = 0
                EOFile = 0
                data_path = z_data_path
                If Not data_path.EndsWith("\") Then data_path = data_path & "\"
                lsn = z_lsn
                Process_NC_Data()
                b_initialized = True
            End If
            If b_opened = False Then
                For i As Integer = 0 To 8
                    If card_type(i) <> 0 Then
                        Dim card_index As Byte = card_type(i)
                        b_univers_db(card_index) = New Btrv(b_univers_file(card_index))
                        BStat = b_univers_db(card_index).Bstat
                        If BStat <> 0 Then
                            For j As Integer = 0 To i - 1
                                If card_type(j) <> 0 Then b_univers_db(card_type(j)).Close()
                            Next j
                            MsgBox("Failed Btrieve Open of " & b_univers_table(card_type(i)))
                            Abort = -1
                            Exit Sub
                        End If
                    End If
                Next
                b_opened = True
                b_which_table = 1
                b_which_key = u011_key_nr
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKey = Mid(u011_low_value, 1, BKeyLen)
                BKeyNum = b_which_key - 1
                b_found_count = 0
                BOper = 15
                BStat = b_univers_db(1).BtrvCall(BOper _
                        , DBuf(1) _
                        , BLen _
                        , BKey _
                        , BKeyNum)
                b_max_base_rcds = Asc(Mid(DBuf(1), 7, 1))
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 8, 1)) * 256)
                b_max_base_rcds = b_max_base_rcds + (Asc(Mid(DBuf(1), 9, 1)) * 65536)
            End If
            BOper = op_code
            b_which_table = b_which_card
            b_which_key = u011_key_nr
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            If b_which_card = 1 Then
                BKeyLen = b_univers_base_keylen(b_which_key)
                BKeyNum = b_which_key - 1
            Else
                BKeyLen = 6
                BKeyNum = 0
            End If
            BKey = Mid(u011_low_value, 1, BKeyLen)
            record_not_found = False
            BStat = b_univers_db(b_which_table).BtrvCall(BOper _
                , DBuf(b_which_table) _
                , BLen _
                , BKey _
                 , BKeyNum)
            If BStat = 9 Then
                For i As Integer = 0 To 9
                    DBuf(i) = Nothing
                Next
                Btrieve_Close(Abort, EOFile)
                Exit Sub
            ElseIf BStat = 4 Then
                record_not_found = True
            End If
        Catch ex As Exception
            MsgBox("Btrieve_Delete rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the layout header in the data path byte by byte. Bytes 1 to 16 are skipped. Bytes 17
    ''' to 24 are key items, 25 to 32 key lengths, 33 to 40 key attributes, and byte 41
    ''' b_univers_tot_typ. Bytes 42 to 48 are skipped. From byte 49, each of the nine tables has a
    ''' 16-byte entry.
    ''' </summary>
    Public Sub Process_NC_Data()
        Try
            ' SPECIAL ONE TIME PROCESSING

            ' This routine is the same code used in UV050N75 when processing Sort pick list
            ' Reads NC_FILE to get which cards are being accessed and the order.
            data_path = z_data_path
            If Not data_path.EndsWith("\") Then data_path = data_path & "\"
            Dim b_univers_attributes As String
            Dim b_univers_record As String = m020tbl1 & z_ver & z_user
            Dim b_univers_pathfile As String = data_path & b_univers_record
            FileOpen(9, b_univers_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            b_univers_attributes = Space(16)
            FileGet(9, b_univers_attributes)
            For i As Integer = 1 To 8
                FileGet(9, b_univers_base_keyitem(i))
            Next
            For i As Integer = 1 To 8
                FileGet(9, b_univers_base_keylen(i))
            Next
            For i As Integer = 1 To 8
                FileGet(9, b_univers_base_keyattr(i))
            Next
            FileGet(9, b_univers_tot_typ)
            b_univers_attributes = Space(7)
            FileGet(9, b_univers_attributes)
            ' Each 16-byte entry is a 2-byte record length read as a Short, ten skipped bytes and
            ' a four-character table name. Table 1 starts at byte 49 and table 9 ends at byte 192.
            For i As Integer = 1 To 9
                FileGet(9, b_univers_table_len(i))
                b_univers_attributes = Space(10)
                FileGet(9, b_univers_attributes)
                b_univers_table(i) = Space(4)
                FileGet(9, b_univers_table(i))
                ' Str(101) is " 101", and its last two characters give the suffix "01", so table 1
                ' maps to data_path & "U020NB01.MKD".
                b_univers_file(i) = data_path & m020db & Right(Str(100 + i), 2) & m020dbext
            Next
            FileClose(9)

        Catch ex As Exception
            ' Errors are logged and passed on, so callers leave b_initialized False and load
            ' the layout again on the next call.
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "Process_NC_Data()")
            FileClose(9)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads three bytes at byte 45 of the system parameter file, stored high byte first, and
    ''' reverses them with a zero byte added into a 4-byte integer. The bytes 1, 17, 112 give 70000.
    ''' On failure it shows a message and returns a string, not a number.
    ''' </summary>
    Public Function Get_Last_PPN()
        Try
            FileOpen(9, z_data_path & sysparfile & z_ver & z_user, OpenMode.Binary)
            Seek(9, 45)
            Dim temp_string As String = Space(3)
            FileGet(9, temp_string)
            FileClose(9)
            Get_Last_PPN = Convert_String_to_True_Integer((Mid(temp_string, 3, 1) & Mid(temp_string, 2, 1)) _
                    & (Mid(temp_string, 1, 1)) _
                    & (Chr(0)))
        Catch ex As Exception
            calling_prog = Get_Calling_Program()
            MsgBox("Get_Last_PPN rtn failed: " & ex.ToString & Chr(13) & _
                "Calling Program=" & calling_prog, MsgBoxStyle.Critical)
            Return "Error as Exception"
        End Try
    End Function

    ''' <summary>
    ''' Writes the number back in the 3-byte, high-byte-first form that Get_Last_PPN reads at byte
    ''' 45: 70000 is stored as 1, 17, 112. Any part of the number above 16777215 is dropped.
    ''' </summary>
    Public Sub Update_Last_PPN(ByVal last_ppn)
        Try
            Dim temp_ppn_string As String
            Dim temp_ppn_string_backwards As String
            temp_ppn_string = Convert_True_Integer_to_String(last_ppn)
            temp_ppn_string_backwards = Mid(temp_ppn_string, 3, 1)
            temp_ppn_string_backwards = temp_ppn_string_backwards & Mid(temp_ppn_string, 2, 1)
            temp_ppn_string_backwards = temp_ppn_string_backwards & Mid(temp_ppn_string, 1, 1)
            FileOpen(9, z_data_path & sysparfile & z_ver & z_user, OpenMode.Binary)
            Seek(9, 45)
            FilePut(9, temp_ppn_string_backwards, , False)
            FileClose(9)
        Catch ex As Exception
            calling_prog = Get_Calling_Program()
            MsgBox("Update_Last_PPN rtn failed: " & ex.ToString & Chr(13) & _
                "Calling Program=" & calling_prog, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Decodes three high-byte-first bytes at byte 41 the same way Get_Last_PPN does at byte 45, in
    ''' read-only shared mode. Errors are logged and return a string.
    ''' </summary>
    Public Function Get_Max_PPN()
        Dim max_ppn As Integer
        Dim temp_ppn_string_backwards As String
        Dim temp_ppn_string As String
        Try
            FileOpen(9, z_data_path & sysparfile & z_ver & z_user, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Seek(9, 41)
            temp_ppn_string = Space(3)
            FileGet(9, temp_ppn_string)
            FileClose(9)
            temp_ppn_string_backwards = Mid(temp_ppn_string, 3, 1)
            temp_ppn_string_backwards = temp_ppn_string_backwards & Mid(temp_ppn_string, 2, 1)
            temp_ppn_string_backwards = temp_ppn_string_backwards & Mid(temp_ppn_string, 1, 1)
            max_ppn = Convert_String_to_True_Integer(temp_ppn_string_backwards & Chr(0))
            Get_Max_PPN = max_ppn
        Catch ex As Exception
            calling_prog = Get_Calling_Program()
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Get_Max_PPN() Calling Program=" & calling_prog)
            Return "Error as Exception"
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Replaces each occurrence of the single character from_char with to_char. When to_char is
    ''' vbNullChar, the occurrences are removed instead, so "A-B-C" with "-" and vbNullChar gives
    ''' "ABC".
    ''' </summary>
    Public Function Replace_String(ByVal string_in, _
                ByVal from_char, _
                ByVal to_char)
        Dim string_out_sb As New StringBuilder
        Try
            For i As Integer = 1 To Len(string_in)
                If Mid(string_in, i, 1) = from_char Then
                    If to_char <> vbNullChar Then string_out_sb.Append(to_char)
                Else
                    string_out_sb.Append(Mid(string_in, i, 1))
                End If
            Next
            Return string_out_sb.ToString
        Catch ex As Exception
            calling_prog = Get_Calling_Program()
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Replace_String() Calling Program=" & calling_prog)
            Return "Error as Exception"
        End Try
    End Function


    ''' <summary>
    ''' Reads the same layout header as Process_NC_Data, but as 16-byte random records. Record 1
    ''' must equal the first 16 characters of Secur, or SecErr becomes -1. Record 2 gives the key
    ''' items and key lengths, and record 3 the key attributes and the table count.
    ''' </summary>
    Public Sub GetCrd(ByVal Secur As String _
            , ByRef KeyItm As String _
            , ByRef KeyLen As String _
            , ByRef KeyAtr As String _
            , ByRef TotTyp As Integer _
            , ByRef CrdTyp() As String _
            , ByRef SecErr As Integer)
        ' *********************************
        ' For Set-up of Univers Application
        ' *********************************
        '
        ' This Sub is to be used to read the U020NC file and return the
        ' keyinfo and cardinfo.
        '
        ' The U020NC has a 128-positive Character STRING record that is
        ' not visible normally as the user changes items inside other
        ' various maintenance programs.
        '
        ' This data is in the first record and contains 
        ' 1-16  PASSWORD
        ' 17-24 KEYINFO (KEYITM)
        ' 25-32 KEYINFO (KEYLEN)
        ' 33-40 KEYTYPE (KEYATR)
        ' 40-42 Decimal Total number of cards
        ' Record 3=--(1 thru)--
        '
        ' This Sub is based on code from MODIFY.EXE, UPDATE.EXE and VALID.EXE
        ' it is to be put into a Univers library and used as a standard format 
        '
        Dim FN As Integer
        Dim l As Integer
        Dim S As String

        SecErr = 0 ' Set-up an error condition Error Message 11
        FN = FreeFile()
        FileOpen(FN, z_data_path & m020tbl1 & z_ver & z_user, OpenMode.Random _
            , OpenAccess.ReadWrite, OpenShare.Shared _
            , 16)
        S = Space(16)
        ' Secur must hold at least 16 characters, because a shorter value can never equal the
        ' 16-character record.
        FileGet(FN, S, 1, True)
        If S <> Left(Secur, 16) Then
            SecErr = -1
            FileClose(FN)
            Exit Sub
        End If

        FileGet(FN, S, 2, True)
        KeyItm = Left(S, 8)
        KeyLen = Right(S, 8)

        FileGet(FN, S, 3, True)
        KeyAtr = Left(S, 8)
        ' The ninth character of record 3 is byte 41 of the file, the same byte Process_NC_Data
        ' reads as b_univers_tot_typ.
        TotTyp = Asc(Mid(S, 9))

        ' The caller's CrdTyp must be indexable up to 50 and up to TotTyp. Records 4 onward, from
        ' byte 49, fill CrdTyp(1) to CrdTyp(TotTyp).
        For l = 1 To 50 'global variable filled with ""
            CrdTyp(l) = "" : Next l
        l = 0
        Do While l < TotTyp
            l = l + 1
            FileGet(FN, S, l + 3, True)
            CrdTyp(l) = S
        Loop
        FileClose(FN)

    End Sub

    ''' <summary>
    ''' Stores RevLevel for module ModIndex in the version file in the data path. The module list
    ''' comes from UVMODULE.TXT in the exe path, a count line followed by one file name per line. A
    ''' missing list is created from the built-in 54 names.
    ''' </summary>
    Public Sub ModuleRevision(ByVal ModIndex As Integer, ByVal RevLevel As String)
        Dim mod_count As Integer = 54
        Dim upd_files() As String = {"ADDPAR.EXE", "ADDREC.EXE", "CHGLCI.EXE", _
              "DELPAR.EXE", "DELREC.EXE", "LOAD.EXE", "PARLIST.EXE", "PARLOCK.EXE", _
              "PARUNLCK.EXE", "UPDATE.EXE", "UV005N75.EXE", "UV010N75.EXE", _
              "UV011N75.EXE", "UV015N76.EXE", "UV020N76.DLL", "UV030N75.EXE", "UV039N75.EXE" _
              , "UV040N76.EXE", "UV050N76.EXE", "UV075N75.EXE", "UV089N76.EXE", "UV095N76.DLL" _
              , "UV111N76.DLL", "UV121N76.DLL", "UV133N76.DLL", "UV134N76.DLL", "UV139N76.DLL" _
              , "UV155N76.DLL", "UV200N76.DLL", "UV201N76.DLL", "UV202N76.DLL", "UV203N76.DLL" _
              , "UV232N76.DLL", "UV233N75.EXE", "UV234N75.EXE", "UV235N75.EXE", "UV237N75.EXE" _
              , "UV239N75.EXE", "UV241N76.DLL", "UV242N76.DLL", "UV401N76.DLL", "UV463N75.EXE" _
              , "UV471N76.DLL", "UV472N76.DLL", "UV507N75.EXE", "UV531N75.EXE", "UV811N76.DLL" _
              , "UV812N76.DLL", "UV901N75.EXE", "UV925N76.DLL", _
              "UVNDXN75.EXE", "VALIDKEY.EXE", "LOAD_UPD.EXE", "MUNISUPD.EXE"}

        ' Checks to see if the UVMODULE.TXT file is there
        Dim UVMODULE_pathfile As String = z_exe_path & "UVMODULE.TXT"
        Dim ModCount As Integer
        If System.IO.File.Exists(UVMODULE_pathfile) Then
            Dim UVMODULE_objstreamreader As New System.IO.StreamReader(UVMODULE_pathfile)
            Dim temp_string1 As String = UVMODULE_objstreamreader.ReadLine
            UVMODULE_objstreamreader.Close()
            ' Val of the first line sets the count. Any index outside 1 to that count returns
            ' before the version file is opened.
            ModCount = Val(temp_string1)
        Else
            Dim UVMODULE_objstreamwriter As New System.IO.StreamWriter(UVMODULE_pathfile)
            UVMODULE_objstreamwriter.WriteLine(LTrim(Str(mod_count)))
            For i As Integer = 0 To mod_count - 1 Step 1
                UVMODULE_objstreamwriter.WriteLine(upd_files(i))
            Next
            UVMODULE_objstreamwriter.Close()
            ModCount = mod_count
        End If

        ' Don't do anything if the Mod Index passed in is out of range.
        If ModIndex < 1 Or ModIndex > ModCount Then Exit Sub

        Dim filename As String = z_data_path & dos_ver_file
        Dim newFile As Boolean
        If System.IO.File.Exists(filename) Then
            newFile = False ' Use updating and adding to file
        Else
            newFile = True ' Creating file for the 1st time
        End If

        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, filename, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 32)
        Dim ModRevRec As New ModRevRecord
        Dim File1 As System.IO.StreamReader

        ' Check to see if we have a replaced UV925 file. If the file doesnt have the Univers
        ' Module name in the right place, we need to rebuild the file and overlay.
        If Not newFile Then
            ' The file is rebuilt when the target record lacks its two CR-LF fields or when record
            ' 1 does not hold ADDPAR.EXE padded to 14 characters. A module list whose first name
            ' differs therefore rebuilds the file on every call.
            FileGet(FileNum, ModRevRec, ModIndex)
            If ModRevRec.CRLF1Buf <> vbCrLf Or ModRevRec.CRLF2Buf <> vbCrLf Then
                newFile = True
            End If
            FileGet(FileNum, ModRevRec, 1)
            If ModRevRec.NamBuf <> "ADDPAR.EXE    " Then
                newFile = True
            End If
        End If

        ' If UV925 file is not there, rebuild the file with default values
        If newFile = True Then
                'If UV925 file is deleted, recreate with default values/
                File1 = New System.IO.StreamReader(UVMODULE_pathfile)
                ' The rebuild skips the count line and writes each listed name with version
                ' "unknown". VBFixedString pads or cuts each field to its declared width.
                File1.ReadLine()
                For i As Integer = 1 To ModCount
                    Dim oName As String = File1.ReadLine()
                    ModRevRec.NamBuf = oName
                    ModRevRec.CRLF1Buf = vbCrLf
                    ModRevRec.VerBuf = "unknown"
                    ModRevRec.CRLF2Buf = vbCrLf
                    FilePut(FileNum, ModRevRec, i)
                Next
                File1.Close()
        End If

        ' The target record is read again after any rebuild, so only its version field changes.
        FileGet(FileNum, ModRevRec, ModIndex)
        ModRevRec.VerBuf = RevLevel
        FilePut(FileNum, ModRevRec, ModIndex)
        FileClose(FileNum)
    End Sub

    ''' <summary>
    ''' Stamps this station's slot in the system parameter file with the current month, day, hour
    ''' and minute as four one-byte characters.
    ''' </summary>
    Public Sub ActivityUpdate()
        ' *****************************************************************************************
        ' * ProgStart Update Rtn         (Used at the top of every online program)                *
        ' *****************************************************************************************
        Dim hex_station_nr As String
        Dim FN As Integer = FreeFile()
        FileOpen(FN, SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
        Dim present_time As DateTime = Now
        Dim this_month As Integer = present_time.Month
        Dim this_day As Integer = present_time.Day
        Dim this_hour As Integer = present_time.Hour
        Dim this_minute As Integer = present_time.Minute
        hex_station_nr = Chr(this_month) & Chr(this_day) _
                       & Chr(this_hour) & Chr(this_minute)
        ' The random file has 4-byte records, so record (z_lsn * 50) + 55 covers bytes 200 * z_lsn
        ' + 217 onward. For station "2" that is record 155, bytes 617 to 620, eight bytes past
        ' where Setup_Security writes for the same station.
        FilePut(FN, hex_station_nr, ((z_lsn * 50) + 55), True)
        FileClose(FN)
    End Sub

    ''' <summary>
    ''' Splits a number into three characters, high byte first. 70000 gives Chr(1), Chr(17) and
    ''' Chr(112), because 70000 = 1 * 65536 + 17 * 256 + 112. GetPPNbr turns them back into 70000.
    ''' </summary>
    Public Shared Function GetPPNStr(ByVal PPN As Double) As String
        Dim PPNLeft As Double = Int(PPN / 65536)
        Dim PPNMid As Double = Int((PPN - (PPNLeft * 65536)) / 256)
        Dim PPNRight As Double = Int(PPN Mod 256)
        GetPPNStr = Chr(PPNLeft) & Chr(PPNMid) & Chr(PPNRight)
    End Function

    ''' <summary>
    ''' Needs at least three characters. Only the first three and the last one are used, so a longer
    ''' string mixes its last character in as the low byte.
    ''' </summary>
    Public Shared Function GetPPNbr(ByVal PPN As String) As Double
        GetPPNbr = Asc(PPN) * 65536.0 + Asc(Mid(PPN, 2)) * 256.0 + Asc(Right(PPN, 1))
    End Function

    ''' <summary>
    ''' Clears this station's slot in the lock file by writing three nulls at record z_lsn. It
    ''' returns 1 when the lock file does not exist, 0 on success, and -1 after five failed attempts
    ''' one second apart.
    ''' </summary>
    Public Function PPNUnlock() As Integer
        Dim FN As Integer
        Dim retries As Integer
        Dim ErrCode As Integer
        Dim Fname As String

100:    ErrCode = 0
        retries = 5
        Fname = z_data_path & PPNLOCKFILE

        If Not System.IO.File.Exists(Fname) Then
            PPNUnlock = 1
            Exit Function
        End If
        Do While retries > 0
            Try
110:            FN = FreeFile()
115:            FileOpen(FN, Fname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, 3)
117:
150:            Dim M19Key As String = StrDup(3, vbNullChar)
                FilePut(FN, M19Key, z_lsn, True)
                ErrCode = 0
                retries = 0
            Catch ex As Exception
                ' Erl gives the last numbered label reached. A value above 115 means FileOpen
                ' succeeded, so the file must be closed before the next attempt.
                If Erl() > 115 Then FileClose(FN)
                retries = retries - 1
                System.Threading.Thread.Sleep(1000)
                ErrCode = -1
            End Try
        Loop
        FileClose(FN)
190:    PPNUnlock = ErrCode

    End Function

    ''' <summary>
    ''' Claims the 3-character PPN for this station in the lock file. The open uses
    ''' OpenShare.LockReadWrite, so only one station can work on the file at a time, and the others
    ''' retry up to five times one second apart. ErrCode is 0 when the claim is written, 1 when
    ''' another station holds the same PPN, and -1 after five failed attempts.
    ''' </summary>
    Public Sub PPNLock(ByVal PPN As String, ByRef ErrCode As Integer)
        Dim FN As Integer
        Dim i As Integer
        Dim M19Lock As String = StrDup(3, vbNullChar)
        Dim retries As Integer
        Dim NewFile As Boolean
        Dim Fname As String

100:    ErrCode = 0
        retries = 5
        Fname = z_data_path & PPNLOCKFILE
        If System.IO.File.Exists(Fname) Then
            NewFile = False ' Use updating and adding to file
        Else
            NewFile = True ' Creating file for the 1st time
        End If
        Do While retries > 0
            Try
110:            FN = FreeFile()
115:            FileOpen(FN, Fname, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite, 3)
117:
120:            If NewFile Then
                    ' A new lock file is first filled with 255 null slots, so the scan below and
                    ' any later scan find every record present.
                    For i = 1 To 255
                        FilePut(FN, M19Lock, i, True)
                    Next
                    NewFile = False

                Else

140:                For i = 1 To 255
                        FileGet(FN, M19Lock, i, True)
                        ' A slot is held elsewhere only when it matches and is not this station's
                        ' own slot, so locking the same PPN twice from one station succeeds.
                        If (M19Lock = PPN) AndAlso i <> z_lsn Then
                            FileClose(FN)
                            ErrCode = 1
                            Exit Sub
                        End If
                    Next i

                End If
150:            FilePut(FN, PPN, z_lsn, True)

                FileClose(FN)
                ErrCode = 0
190:            Exit Sub
            Catch ex As Exception
                If Erl() > 115 Then FileClose(FN)
                retries = retries - 1
                System.Threading.Thread.Sleep(1000)
                ErrCode = -1
            End Try
        Loop
        If ErrCode = 0 Then ErrCode = 2

    End Sub

    ''' <summary>
    ''' Deletes the saved picture for the given type, number and series card. The working copy named
    ''' by JPGfilenames is left in place.
    ''' </summary>
    Public Sub DeleteJPG(ByVal DataType As String, ByVal PPN As Integer, ByVal SeriesCardNum As Integer)
        ' DataType = "P" for Dwellings, Condo's,
        ' Datatype = "Q" for Quick Data Cards
        ' PPN is the property number
    
        Dim TempName As String = ""
        Dim SaveName As String = ""
        JPGfilenames(DataType, PPN, SeriesCardNum, TempName, SaveName)
        If System.IO.File.Exists(SaveName) Then System.IO.File.Delete(SaveName)
    End Sub

    ''' <summary>
    ''' Removes any old working copy first, so the working file is absent when no saved picture
    ''' exists, then copies the saved picture in.
    ''' </summary>
    Public Sub LoadJPG(ByVal DataType As String, ByVal PPN As Integer, ByVal SeriesCardNum As Integer)
        ' DataType = "P" for Dwellings, Condo's,
        ' Datatype = "Q" for Quick Data Cards
        ' PPN is the property number

        Dim TempName As String = ""
        Dim SaveName As String = ""
        JPGfilenames(DataType, PPN, SeriesCardNum, TempName, SaveName)
        If System.IO.File.Exists(TempName) Then System.IO.File.Delete(TempName)
        If System.IO.File.Exists(SaveName) Then IO.File.Copy(SaveName, TempName)
    End Sub

    ''' <summary>
    ''' Removes the saved picture first, so when no working copy exists, the saved picture for that
    ''' number is simply gone.
    ''' </summary>
    Public Sub SaveJPG(ByVal DataType As String, ByVal PPN As Integer, ByVal SeriesCardNum As Integer)
        ' DataType = "P" for Dwellings, Condo's, Commercial Interior Building Sketches
        ' Datatype = "Q" for Quick Data Cards 
        ' PPN is the property number
        ' Used by both Dwellings, Condo's and Quick Data
        Dim TempName As String = ""
        Dim SaveName As String = ""
        JPGfilenames(DataType, PPN, SeriesCardNum, TempName, SaveName)
        If System.IO.File.Exists(SaveName) Then System.IO.File.Delete(SaveName)
        If System.IO.File.Exists(TempName) Then IO.File.Copy(TempName, SaveName)
    End Sub

    Public Sub JPGfilenames(ByVal DataType As String, ByVal PPN As Integer, ByVal SeriesCardNum As Integer, ByRef TempName As String, ByRef SaveName As String)
        ' Used by Sub SaveJPG(), LoadJPG(), DeleteJPG()
        ' This calculates the names of the temp file names
        ' TempName = In Folder where program is running. Same name is used
        '            for saving and loading, dwellings & Condo's and Quick Data
        ' SaveName = In the folder dataPath
        '            \PICTURE\jpg names for Dwellings and Condo's     
        ' Datatypes     p   q   s
        ' Standard Card #LLLLDD.JPG  1
        ' primary photo #LLLLDD.JPG  2 stored multiple
        ' new card      #LLLLDD.JPG
        ' adjusted card #LLLLDD.JPG
        ' liens card    #LLLLDD.JPG
        ' SatCard       #LLLLDD.JPG
        ' CMAS          #LLLLDD.JPG
        ' relook        #LLLLDD.JPG
        ' SVS           #LLLLDD.JPG
        ' Inspect       #LLLLDD.JPG
        ' Commercial    #LLLLDD.JPG  0
        ' Office (LLLL, DD)
        '          4     2      

        Dim Temp_LLLL As String = Right(Str(1000000 + PPN), 6)
        ' Worked example with PPN 70000 and series card 3: Str(1070000) is " 1070000", giving
        ' "070000", and Str(103) gives "03". A numbers above 999999 keeps only its last six
        ' digits.
        Dim Temp_DD As String = Right(Str(100 + SeriesCardNum), 2)

        If UCase(DataType) = "P" Then
            TempName = "PICTURE.JPG"
            SaveName = z_data_path & "PICTURE\"
        ElseIf UCase(DataType) = "Q" Then
            TempName = Temp_LLLL & Temp_DD & ".JPG"
            SaveName = z_data_path & "PICTURE\"
        Else 'UCase(DataType) = "S" then
            TempName = "SKETCH.JPG"
            SaveName = z_data_path & "SKETCH\"

        End If
        ' With type "Q" and the values above, TempName is "07000003.JPG" and SaveName is the data
        ' path & "PICTURE\07000003.JPG". "P" uses PICTURE.JPG as the working name, and any other
        ' type uses SKETCH.JPG with the SKETCH folder. Working names have no folder, so they
        ' resolve against the current directory.
        SaveName = SaveName & Temp_LLLL & Temp_DD & ".JPG"
    End Sub

    Public Sub DMAuditAdd(ByVal Initial As String, ByVal SetNum As Integer, ByVal PPN As String, ByVal CardNum As Integer, ByVal ItemNum As Integer, ByVal SeriesCardNum As Integer, ByVal ItemType As Integer, ByVal OldValue As String, ByVal NewValue As String)

        ' IF YOU ARE VERIFYING A CARD AND YOU CHANGED ANYTHING, THE AUTOMATIC CONFIRM WILL
        ' OVERRIDE ANY CHANGES ON THE PW OR DATE.  NEED TO ADD CALL HERE AFTER THE IF STMT
        ' THAT WILL CHK TO SEE IF ANYTHING WAS CHANGED OR CREATED.  IF WHAT WAS CHANGED OR
        ' CREATED WAS A 995-PW OR 997-DT, THEN DO NOT MAKE ANOTHER ENTRY.
        '	keyID	= PPN
        '	idx.1 = initial + PPN + item + card
        '	idx.2 = initial + PPN + date + item + card
        '	idx.3 = asc(initial) + PPN + ddmmyy + asc(initial) + PPN + ddmmyy + card + item
        '  	idx.4 = chr(setNum) + PPN + ddmmyy + asc(initial) + item + card

    End Sub

    Public Sub DMAuditWrite()

    End Sub


#Region " Universal Structures "

    ''' <summary>
    ''' Structure to record the times when programs are begun based on the version and module
    ''' </summary>
    ''' <remarks></remarks>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure ModRevRecord
        ''' <summary>
        ''' The four fixed-width fields total 14 + 2 + 14 + 2 = 32 bytes. That matches the record
        ''' length ModuleRevision opens the version file with, and the CR-LF fields are what it
        ''' checks to decide whether the file must be rebuilt.
        ''' </summary>
        <VBFixedString(14)> Public NamBuf As String
        <VBFixedString(2)> Public CRLF1Buf As String
        <VBFixedString(14)> Public VerBuf As String
        <VBFixedString(2)> Public CRLF2Buf As String
    End Structure

#End Region

    ' New function to Call other forms
    Public Delegate Function loadForm(ByVal formTag As String) As Form

#End Region

End Class
