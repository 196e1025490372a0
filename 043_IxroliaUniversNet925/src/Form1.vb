' Shows which users are logged in at each station, using a shared binary system-parameter file. It
' lets this station disable or re-enable logins by writing a lock byte, and it opens maintenance
' forms once logins are locked. On load it first reads factor definitions from several binary data
' files into the public nc_, nf_ and nr_ arrays. Process_Fresh then rereads the station blocks
' into univers_index_line and redraws the list box. The lock byte holds the station number that
' disabled logins, or 0 for none; the checkbox handler, the reset button and form closing all
' rewrite it in place. Printing draws the same univers_index_line rows as a paged station list,
' using the shared cursor ul and page counters that are reset at the start of each job.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.EventArgs

Public Class Form1
    ''' <summary>
    ''' Helper that supplies paths, version and user suffixes and file routines; it is set once in
    ''' the constructor and used throughout the form.
    ''' </summary>
    Public rtn As Routines
    Private waitForm As PleaseWait
    Private modulesForm As Form3
    Private dbForm As Form7
    Private munisForm As Form12
    Friend WithEvents UniversMenu As MainMenu

    ''' <summary>
    ''' Set on minimize so that SizeChanged shows the owned forms again only when restoring from
    ''' minimized, not on every resize.
    ''' </summary>
    Private WindowMinimized As Boolean = False

    'nf vars
    Public lsn As Integer
    ''' <summary>
    ''' Factor tables indexed (page, slot): 9 pages of 256 slots, filled by Process_Factor_Names
    ''' from the NA index and the NF records; a slot with no entry keeps its default values.
    ''' </summary>
    Public nf_name(8, 255) As String
    Public nf_format(8, 255) As Byte
    Public nf_size(8, 255) As Byte
    Public nf_pos(8, 255) As Short
    Public nf_level_seg(8, 255) As Short
    Public nf_cat_levels(8, 255) As Byte
    Public nf_type(8, 255) As Byte
    Public nr_file_id As String
    Public nr_pathfile As String
    ''' <summary>
    ''' Format strings from the NR file, stored from index 1 upward by Process_Factor_Formats.
    ''' </summary>
    Public nr_format(255) As String

    'univers_index vars
    Public univers_index_index_lock As Byte
    Public univers_index_in_use_flag As Boolean
    ''' <summary>
    ''' Row cursor shared by Populate_List_Box, which uses it as its loop variable, and by
    ''' Print_Summary, which advances it across pages.
    ''' </summary>
    Public ul As Integer
    ''' <summary>
    ''' Highest row index scanned when listing or printing; rows start at 1.
    ''' </summary>
    Public max_ul As Integer = 255
    Public return_ul As Integer
    Public univers_index_max_tables As Short
    Public univers_index_first_buffer As String
    ''' <summary>
    ''' Station rows built by Load_Table, 18 characters each: user in columns 1-3, station number in
    ''' 4-6, login date in 7-11 and time in 14-18; entries after LastUser are cleared to Nothing.
    ''' </summary>
    Public univers_index_line(999) As String
    Public univers_index_lock As Byte
    Public univers_index_nr As String
    Public univers_index_date1 As Byte
    Public univers_index_date2 As Byte
    Public univers_index_date_yr As Integer
    Public univers_index_date_mo As Integer
    Public univers_index_date_da As Integer

    'nc vars
    Public nc_pathfile As String
    Public nc_security_string As String
    ''' <summary>
    ''' NC header fields: 8 key entries each, then one record per card type for indexes 0 to 8, read
    ''' in file order by getFactorTables.
    ''' </summary>
    Public nc_key_items(7) As Byte
    Public nc_key_length(7) As Byte
    Public nc_key_attributes(7) As Byte
    Public nc_total_card_types_created As Byte
    Public nc_reserved As String
    Public nc_rcd_length(8) As Short
    Public nc_max_card_factors(8) As Byte
    Public nc_creation_date(8) As String
    Public nc_last_mod_date(8) As String
    Public nc_nr_of_factors(8) As Byte
    Public nc_nr_of_unused_bytes(8) As Short
    Public nc_card_name(8) As String
    Public nc_index As Integer

    Public na_file_id As String
    Public na_pathfile As String
    Public nf_file_id As String
    Public nf_pathfile As String
    Public unvlock_file_id As String
    Public unvlock_pathfile As String

    Public MyPath As String
    Public data_path As String
    Public exe_path As String
    Public selfil_pathfile As String
    Public filechar
    Public cmdline(1)
    Public fileid As String = Nothing
    Public u011_pathfile As String
    Private bypass_buffer As String
    Private print_font As String
    Private printFont As Font
    Public using_card(10) As Boolean

    'munis update parameters
    Private system_ini_file As String
    Private system_ini_pathfile As String
    Private munis_xfer_dir As String
    Private munis_update_enabled As Boolean

    Private print_ud_file_id_2 As String
    Private print_ud_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    Private doing_multi_pages_2 As Boolean
    Private print_page_count_2 As Integer = 1
    Private brk_line_count As Integer
    Private return_value As String
    Private pressed_enter_in_nr_box As Boolean
    Private pressed_enter_in_description_box As Boolean
    Private doing_preview As Boolean
    Private print_page_count As Integer
    Private line As String
    Private set_landscape As Boolean
    Private what_page_am_i_on As Object = 1
    Private do_i_print_this_page As Boolean = True
    Private univers_user_name As String
    Private which_to_print As String

    ''' <summary>
    ''' First byte of the 4-byte block at offset 49 of the system file; the database and Munis forms
    ''' open only when it is at most 1.
    ''' </summary>
    Public UserCount As Byte
    Public Max_Stations As Byte
    ''' <summary>
    ''' Station number that disabled logins, taken from the third byte of that block; 0 means logins
    ''' are enabled.
    ''' </summary>
    Public LockSystem As Byte
    ''' <summary>
    ''' Number of 200-byte station blocks after the two leading ones, derived from the file length
    ''' in Load_Table.
    ''' </summary>
    Public UserBlocks As Integer
    ''' <summary>
    ''' This station's number, copied from lsn and compared with LockSystem to tell whether this
    ''' station holds the lock.
    ''' </summary>
    Public NetSta As Byte
    ''' <summary>
    ''' Count of active station rows found by the most recent Load_Table.
    ''' </summary>
    Public LastUser As Integer
    Public LastPage As Integer
    ''' <summary>
    ''' -1 when the U015NS file for this version and user exists in the data path, otherwise 0.
    ''' </summary>
    Public Secur As Integer
    Public SysBuf As String
    Public URW As Byte
    Public RW925 As Byte
    Public DbCheckFlag As Boolean

    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        rtn = uv

        'Add any initialization after the InitializeComponent() call.
        UniversMenu = menu

        MyPath = CurDir()
        data_path = rtn.z_data_path

        ' Dir returns an empty string when nothing matches, so a nonzero length means the file
        ' exists.
        If Len(Dir(data_path & "U015NS" & rtn.z_ver & rtn.z_user, vbNormal)) Then
            Secur = -1
        Else
            Secur = 0
        End If
        exe_path = rtn.z_exe_path
        lsn = rtn.z_lsn
        NetSta = lsn
        print_font = uv.Get_Print_Font()
        DbCheckFlag = False

        'munis update parameters
        system_ini_file = "SYSTEM.INI"
        system_ini_pathfile = exe_path & system_ini_file

        munis_xfer_dir = rtn.GetIniFileParm(system_ini_pathfile, "MUNIS", "TRANSFER_DIRECTORY")
        ' A TRANSFER_DIRECTORY of NONE in the MUNIS section of SYSTEM.INI keeps the Munis button
        ' disabled even while this station holds the lock; any other value allows it.
        If (munis_xfer_dir = "NONE") Then
            munis_update_enabled = False
        Else
            munis_update_enabled = True
        End If
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Factor tables are read once per load, before Shown runs the first refresh of the station
        ' list.
        getFactorTables()
    End Sub

    Private Sub Form1_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Process_Fresh()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'If User is closing and system lock is used by this station, then UNLOCK
        'Otherwise System will remain locked and require "Higher Authority"
        If LockSystem = NetSta Then
            ' The whole 4-byte block is read and written back so that only its third byte changes
            ' and the user count and other bytes keep their values; offsets are 1-based, as in all
            ' VB file functions.
            FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            Seek(3, 49)
            SysBuf = Space(4)
            FileGet(3, SysBuf)
            LockSystem = 0
            Mid(SysBuf, 3, 1) = Chr(LockSystem)
            Seek(3, 49)
            FilePut(3, SysBuf)
            FileClose(3)
            MsgBox("Logins are now enabled.", MsgBoxStyle.Information, "System Unlocked")
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.MdiParent.Close()
    End Sub

    ''' <summary>
    ''' Returns False when any owned form carries the given Tag; the buttons use this to reuse a
    ''' single instance of each form.
    ''' </summary>
    Private Function formNotOpen(ByVal formTag As String) As Boolean
        Dim i As Integer
        For i = 0 To OwnedForms.Length - 1
            If OwnedForms(i).Tag = formTag Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Raised by the main menu when the MDI parent minimizes or restores, so the owned forms follow
    ''' the parent window.
    ''' </summary>
    Private Sub MenuMinimizeStateChanged(ByVal mdiParentState As System.Windows.Forms.FormWindowState) Handles UniversMenu.MinimizeStateChange
        If mdiParentState = FormWindowState.Minimized Then
            HideOwnedForms()
        Else
            ShowOwnedForms()
        End If
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, _
                  ByVal e As System.EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then
            WindowMinimized = True
            HideOwnedForms()
        Else
            ' If we're restoring from Minimized state, then show the children
            If WindowMinimized = True Then
                ShowOwnedForms()
                WindowMinimized = False
            End If
        End If
    End Sub

    Private Sub HideOwnedForms()
        Dim c As Integer
        For c = 0 To OwnedForms.Length - 1
            OwnedForms(c).Hide()
        Next
    End Sub

    Private Sub ShowOwnedForms()
        Dim c As Integer
        For c = 0 To OwnedForms.Length - 1
            OwnedForms(c).Show()
        Next
    End Sub

    Public Sub Load_Table()

        'Load Data in table to ListBox items array
        'used by Populate Routine

        Dim b As Integer
        Dim day As Integer
        Dim month As Integer
        Dim hour As Integer
        Dim minute As Integer
        Dim byte_data As Byte

        Dim loop_ctr As Integer = 1

        Try

            ' The path is kept in a field because the lock writes in the checkbox handler,
            ' FormClosing and the reset button rely on Load_Table having set it first.
            u011_pathfile = rtn.SysParName

            FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            ' Bytes 49-52 of the file: byte 1 is the active user count and byte 3 is the lock
            ' station.
            Seek(3, 49)
            SysBuf = Space(4)
            FileGet(3, SysBuf)

            ' Station block n is 200 bytes and starts at byte (n+1)*200+1; this reads the byte at
            ' offset 153 inside this station's block, e.g. for lsn 2 that is 601+153 = 754.
            Seek(3, (lsn * 50 + 50) * 4 + 1 + 153)
            FileGet(3, URW)

            Seek(3, 146)
            FileGet(3, RW925)

            LockSystem = Asc(Mid(SysBuf, 3, 1))
            ' The checkbox is set to match the lock, and the CheckedChanged handler it fires
            ' writes nothing because LockSystem already agrees with the new state.
            If LockSystem > 0 Then
                LoginsCheckBox.Checked = False
                Line20_Msg.Text = "Logins are Disabled"
                Line20_Msg.ForeColor = Color.Red
                ' These buttons are enabled even when another station holds the lock; their click
                ' handlers check again that this station is the holder.
                Button_Reset.Enabled = True
                Button_Database.Enabled = True
                If munis_update_enabled Then
                    Button_Munis.Enabled = True
                Else
                    Button_Munis.Enabled = False
                End If
                If LockSystem <> NetSta Then
                    MsgBox("Logins have been Disabled by another User. Station=(" & Format(LockSystem, "000") & ")", MsgBoxStyle.Information, "Logins Previously Disabled")
                End If
            Else
                LockSystem = 0 'Set to NONE
                LoginsCheckBox.Checked = True
                Line20_Msg.Text = "Logins are Enabled"
                Line20_Msg.ForeColor = Color.Green
                Button_Reset.Enabled = False
                Button_Database.Enabled = False
                Button_Munis.Enabled = False
            End If

            ' Clears rows 0-255 so that stations that logged out since the last refresh leave no
            ' stale rows behind.
            For loop_ctr = 0 To 255
                univers_index_line(loop_ctr) = Nothing
            Next

            UserCount = Asc(Mid(SysBuf, 1, 1))
            ' Two 200-byte blocks come before the station blocks, hence the minus 2; a 2400-byte
            ' file gives 12 - 2 = 10 stations.
            UserBlocks = (LOF(3) \ 200) - 2

            univers_index_line(0) = Space(18)
            'load the list of user numbers
            For loop_ctr = 1 To max_ul
                univers_index_line(1) = Space(18)
            Next


            ' b counts active stations, so rows are packed from 1 upward in station order with no
            ' gaps.
            b = 0
            If UserCount > 0 Then
                For loop_ctr = 1 To UserBlocks

                    ' The first byte of the station block is nonzero when the station is in use;
                    ' the reads after it are sequential: skip 11 bytes, a 3-byte user, skip 1
                    ' byte, then 4 raw bytes for login day, month, hour and minute.
                    Seek(3, (loop_ctr * 50 + 50) * 4 + 1)
                    FileGet(3, byte_data)

                    If byte_data > 0 Then
                        b = b + 1
                        bypass_buffer = Space(11)
                        FileGet(3, bypass_buffer)

                        SysBuf = Space(3)
                        FileGet(3, SysBuf)

                        SysBuf = Routines.WipeOut(SysBuf)
                        univers_index_line(b) = SysBuf
                        ' Example: user ABC on station 5 becomes ABC005, and login bytes 3, 7, 9,
                        ' 5 then append 03/07  09:05 to give the 18-character row.
                        univers_index_line(b) = univers_index_line(b) & Format(loop_ctr, "000")

                        bypass_buffer = Space(1)
                        FileGet(3, bypass_buffer)

                        SysBuf = Space(4)
                        FileGet(3, SysBuf)

                        'most recent login or last login time/date.
                        'is stored as binary value
                        day = Asc(Mid(SysBuf, 1, 1))
                        month = Asc(Mid(SysBuf, 2, 1))
                        hour = Asc(Mid(SysBuf, 3, 1))
                        minute = Asc(Mid(SysBuf, 4, 1))

                        ' Two spaces between date and time put the time at column 14, which is
                        ' where Populate_List_Box reads it.
                        univers_index_line(b) = univers_index_line(b) & Format(day, "00") & "/" & Format(month, "00") & _
                                                                        "  " & Format(hour, "00") & ":" & Format(minute, "00")

                    End If

                Next
            End If

            LastUser = b
            ' 28 rows per printed page; 0 users gives (-1)\28 + 1 = 1 page, and 30 users gives 2.
            LastPage = ((LastUser - 1) \ 28) + 1

            FileClose(3)

        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the NC header as a fixed sequence, so the order and sizes of these FileGet calls
    ''' define its layout: a 16-byte string, three groups of 8 bytes, a count byte, 7 reserved
    ''' bytes, then 9 card-type records. The factor name and format files are read afterwards, and
    ''' the helper then processes the NC data.
    ''' </summary>
    Private Sub getFactorTables()
        Dim loop_ctr As Integer

        'nc file
        nc_pathfile = rtn.nc_pathfile
        FileOpen(1, nc_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

        nc_security_string = Space(16)
        FileGet(1, nc_security_string)

        For loop_ctr = 0 To 7
            FileGet(1, nc_key_items(loop_ctr))
        Next
        For loop_ctr = 0 To 7
            FileGet(1, nc_key_length(loop_ctr))
        Next
        For loop_ctr = 0 To 7
            FileGet(1, nc_key_attributes(loop_ctr))
        Next

        FileGet(1, nc_total_card_types_created)

        nc_reserved = Space(7)
        FileGet(1, nc_reserved)
        ' Each card-type record is 2+1+3+3+1+2+4 = 16 bytes: record length, maximum factors, two
        ' 3-byte dates, factor count, unused byte count and a 4-byte name.
        For loop_ctr = 0 To 8

            FileGet(1, nc_rcd_length(loop_ctr))
            FileGet(1, nc_max_card_factors(loop_ctr))

            nc_creation_date(loop_ctr) = Space(3)
            FileGet(1, nc_creation_date(loop_ctr))

            nc_last_mod_date(loop_ctr) = Space(3)
            FileGet(1, nc_last_mod_date(loop_ctr))

            FileGet(1, nc_nr_of_factors(loop_ctr))

            FileGet(1, nc_nr_of_unused_bytes(loop_ctr))

            nc_card_name(loop_ctr) = Space(4)
            FileGet(1, nc_card_name(loop_ctr))

        Next
        FileClose(1)

        Process_Factor_Names()
        Process_Factor_Formats()
        rtn.Process_NC_Data()

    End Sub


    ''' <summary>
    ''' Walks the NA file as 16-bit entries after a 128-byte header, and each entry fills the next
    ''' (page, slot) position at 256 slots per page. A zero entry leaves its slot empty but still
    ''' advances it. A nonzero entry is a 1-based record number into the NF file, whose 33-byte
    ''' records supply type, size, position, level, category levels, format and name.
    ''' </summary>
    Public Sub Process_Factor_Names()

        Dim buf As String
        Dim ln As Integer
        Dim zi As Short
        Dim pg_ct As Integer

        Try

            na_file_id = "U020NA" & rtn.z_ver & rtn.z_user
            na_pathfile = rtn.na_pathfile

            nf_file_id = "U020NF" & rtn.z_ver & rtn.z_user
            nf_pathfile = rtn.nf_pathfile

            FileOpen(1, na_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
            FileOpen(2, nf_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            buf = Space(128)
            FileGet(1, buf)

            ln = 0
            pg_ct = 0

            Do While Not EOF(1)

                FileGet(1, zi)
                If zi = 0 Then
                    ln = ln + 1
                    ' Slots wrap to 0 after 255 and move on to the next page, so the 300th entry
                    ' lands on page 1, slot 43.
                    If ln = 256 Then
                        ln = 0
                        pg_ct = pg_ct + 1
                    End If
                    Continue Do
                End If

                buf = Space(2)
                ' Reads at byte (zi-1)*33+1 and skips the record's first 2 bytes; for zi = 3 that
                ' is byte 67, and the FileGets that follow continue from there.
                FileGet(2, buf, (((zi - 1) * 33) + 1))

                FileGet(2, nf_type(pg_ct, ln))
                FileGet(2, nf_size(pg_ct, ln))
                FileGet(2, nf_pos(pg_ct, ln))
                FileGet(2, nf_level_seg(pg_ct, ln))
                FileGet(2, nf_cat_levels(pg_ct, ln))
                FileGet(2, nf_format(pg_ct, ln))

                ' The 3 bytes between the format byte and the 20-byte name are skipped.
                buf = Space(3)
                FileGet(2, buf)

                buf = Space(20)
                FileGet(2, buf)
                ' Names are cleaned by WipeOut and then shown in proper case, with an initial
                ' capital on each word.
                nf_name(pg_ct, ln) = StrConv(Routines.WipeOut(buf), VbStrConv.ProperCase)

                ln = ln + 1
                If ln = 256 Then
                    ln = 0
                    pg_ct = pg_ct + 1
                End If
            Loop


            FileClose(1)
            FileClose(2)

        Catch ex As Exception
            ' Both fixed file numbers are closed on failure so that the next FileOpen with numbers
            ' 1 and 2 does not find them still open.
            FileClose(1)
            FileClose(2)
            MsgBox("error in Process_Factor_Names rtn " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The NR file starts with a 16-bit count and 30 header bytes, followed by that many 32-byte
    ''' format strings; reading stops early at end of file and leaves the remaining nr_format
    ''' entries unchanged.
    ''' </summary>
    Public Sub Process_Factor_Formats()

        Dim buf As String
        Dim zi As Short
        Dim i As Integer

        Try

            nr_file_id = "U020NR" & rtn.z_ver & rtn.z_user
            nr_pathfile = data_path & nr_file_id

            FileOpen(1, nr_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            FileGet(1, zi)

            buf = Space(30)
            FileGet(1, buf)

            For i = 1 To zi

                If EOF(1) Then
                    Exit For
                End If

                buf = Space(32)
                FileGet(1, buf)
                buf = Routines.WipeOut(buf)
                nr_format(i) = buf

            Next

            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            MsgBox("error in Process_Factor_Formats rtn " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rows come from univers_index_line, so Load_Table must run first, as Process_Fresh arranges.
    ''' </summary>
    Public Sub Populate_List_Box()

        Dim mg As String
        Dim number As String

        Try

            ListBox1.Items.Clear()
            ListBox1.BeginUpdate()
            For ul = 1 To max_ul
                If univers_index_line(ul) = Nothing Then Continue For
                ' Spaces in the station column become zeros before CInt, and the row for this
                ' station gets a * marker.
                number = rtn.Replace_String(Mid(univers_index_line(ul), 4, 3), " ", "0")
                If lsn = CInt(number) Then
                    mg = "*"
                Else
                    mg = " "
                End If

                ' Display columns: user, 11 spaces, station and marker, 4 spaces, the date from
                ' columns 7-11, one space, the time from columns 14-18.
                ListBox1.Items.Add(" " & Mid(univers_index_line(ul), 1, 3) & Space(11) & Mid(univers_index_line(ul), 4, 3) _
                                      & mg & Space(4) & Mid(univers_index_line(ul), 7, 5) & Space(1) _
                                      & Mid(univers_index_line(ul), 14, 5) & " ")
            Next
            ListBox1.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Checking the box re-enables logins and unchecking it disables them, each only when the lock
    ''' state allows; every change rewrites the third byte of the block at offset 49 and then
    ''' refreshes.
    ''' </summary>
    Private Sub LoginsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginsCheckBox.CheckedChanged

        'user wants to change state of logins enabled/disabled

        If LoginsCheckBox.Checked Then
            If LockSystem > 0 Then
                If LockSystem <> NetSta Then
                    MsgBox("System already locked by another User. Station=(" & Format(LockSystem, "000") & ")", _
                           MsgBoxStyle.Exclamation, "System Locked")
                    ' Setting the box back re-enters this handler through the unchecked branch,
                    ' which writes nothing because LockSystem is nonzero.
                    LoginsCheckBox.Checked = False
                Else

                    FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

                    Seek(3, 49)
                    SysBuf = Space(4)
                    FileGet(3, SysBuf)

                    LockSystem = 0
                    Mid(SysBuf, 3, 1) = Chr(LockSystem)

                    Seek(3, 49)
                    FilePut(3, SysBuf)

                    FileClose(3)


                    ' Process_Fresh rereads the file, so the label, buttons and list show the new
                    ' lock state.
                    Process_Fresh()

                End If
            End If
        Else
            If LockSystem = 0 Then
                FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

                Seek(3, 49)
                SysBuf = Space(4)
                FileGet(3, SysBuf)

                ' The station number is stored as a single character in the lock byte.
                LockSystem = NetSta
                Mid(SysBuf, 3, 1) = Chr(LockSystem)

                Seek(3, 49)
                FilePut(3, SysBuf)

                FileClose(3)


                Process_Fresh()
            End If

        End If

    End Sub

    Private Sub Button_Fresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Fresh.Click
        Process_Fresh()
    End Sub

    Public Sub Process_Fresh()
        Load_Table()
        Populate_List_Box()
    End Sub

    Private Sub Button_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Reset.Click

        Dim ln As Integer
        Dim count_today As Integer
        Dim today As String
        Dim response As MsgBoxResult

        Try

            ' Only the station holding the lock may reset.
            If LockSystem <> NetSta Then
                MsgBox("System must be locked by this user first." & _
                       vbCr & "Lock User = " & LockSystem & _
                       ". This User = " & NetSta, MsgBoxStyle.Critical, "System Lock")
                Exit Sub
            End If

            ' today is made from the first two characters of DateString, a slash and characters
            ' 4-5, and is compared with columns 7-11 of each row; the row for this station is not
            ' counted.
            today = Mid(DateString, 1, 2) & "/" & Mid(DateString, 4, 2)
            count_today = 0
            For ln = 1 To LastUser
                If Mid(univers_index_line(ln), 7, 5) = today AndAlso _
                    CInt(Mid(univers_index_line(ln), 4, 3)) <> NetSta Then
                    count_today = count_today + 1
                End If
            Next

            If count_today > 0 Then
                response = MsgBox("There are " & count_today & " other users with activity today." & vbCr _
                              & "Are you sure [Y,N]?", MsgBoxStyle.YesNo, "Reset Users")
            Else
                response = MsgBox("Are you sure [Y/N]?", MsgBoxStyle.YesNo, "Reset Users")
            End If

            If response = MsgBoxResult.Yes Then

                FileOpen(3, u011_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)
                ' Zeroes the user count at byte 49 and the lock station at byte 51, which are
                ' bytes 1 and 3 of the same block.
                FilePut(3, CByte(0), 49)
                FilePut(3, CByte(0), 51)
                FileClose(3)

                ' The UNVLOCK file name carries the user suffix, and a separator is added only
                ' when data_path has no trailing backslash.
                unvlock_file_id = "UNVLOCK" & rtn.z_user
                If data_path.EndsWith("\") Then
                    unvlock_pathfile = data_path & unvlock_file_id
                Else
                    unvlock_pathfile = data_path & "\" & unvlock_file_id
                End If
                If (File.Exists(unvlock_pathfile)) Then
                    File.Delete(unvlock_pathfile)
                End If
                ' The whole process terminates here, after the lock byte has already been cleared
                ' above.
                Environment.Exit(0)
            End If

        Catch ex As Exception
            MsgBox("Button_Reset rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub Button_Error_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Error.Click

        MsgBox("Error Message Display is closed for renovation.", MsgBoxStyle.Information, "Not Implemented")

    End Sub

    ''' <summary>
    ''' Opens Form7 only while this station holds the lock and at most one user is counted. A
    ''' PleaseWait form stays up while Form7 is built and closes once Form7 is shown, and a Form7
    ''' that is already open is brought forward instead.
    ''' </summary>
    Private Sub Button_Database_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Database.Click

        If LockSystem <> NetSta Then

            MsgBox("Logins must be disabled before this modules is started.", vbExclamation + vbOKOnly, "Logins Are Enabled")

        ElseIf UserCount > 1 Then

            MsgBox("All other users must exit UNIVERS before this routine is started.", vbExclamation + vbOKOnly, "Active Users on System")

        ElseIf formNotOpen("Form7") Then

            waitForm = New PleaseWait
            AddOwnedForm(waitForm)
            waitForm.Show()

            dbForm = New Form7(Me, UniversMenu)
            AddOwnedForm(dbForm)
            dbForm.Show()
            waitForm.Close()

        Else
            dbForm.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same lock and user-count checks as the database button.
    ''' </summary>
    Private Sub Button_Munis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Munis.Click

        If LockSystem <> NetSta Then

            MsgBox("Logins must be disabled before this modules is started.", vbExclamation + vbOKOnly, "Logins Are Enabled")

        ElseIf UserCount > 1 Then

            MsgBox("All other users must exit UNIVERS before this routine is started.", vbExclamation + vbOKOnly, "Active Users on System")

        ElseIf formNotOpen("Form12") Then

            munisForm = New Form12(Me)
            AddOwnedForm(munisForm)
            munisForm.Show()

        Else
            munisForm.Activate()
        End If

    End Sub

    ''' <summary>
    ''' The modules form has no lock or user-count requirement.
    ''' </summary>
    Private Sub Button_Module_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Module.Click

        If formNotOpen("Form3") Then

            waitForm = New PleaseWait
            AddOwnedForm(waitForm)
            waitForm.Show()

            modulesForm = New Form3(Me)
            AddOwnedForm(modulesForm)
            modulesForm.Show()
            waitForm.Close()

        Else
            modulesForm.Activate()
        End If

    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        doing_preview = False
        Process_Print_Button()

    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                                                        Handles PrintPreviewToolStripMenuItem.Click

        doing_preview = True
        Process_Print_Button()

    End Sub

    ''' <summary>
    ''' which_to_print is set to summary here, so the dialog's page-range option is turned off.
    ''' Preview shows no print dialog; the preview window renders the document itself.
    ''' </summary>
    Public Sub Process_Print_Button()
        Dim result As DialogResult

        Try

            printFont = New Font(print_font, 7)
            ul = 1
            which_to_print = "s"
            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True

            Select Case which_to_print
                Case "d"
                    PrintDialog1.AllowSomePages = True
                Case "s"
                    PrintDialog1.AllowSomePages = False
            End Select

            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"

            If set_landscape Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If

            printFont = New Font(print_font, 7)

            If doing_preview Then

                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)

                PrintPreviewDialog1.ShowDialog()

            Else

                result = PrintDialog1.ShowDialog()

                If (result = DialogResult.OK) Then
                    PrintDocument1.Print()
                End If

            End If

            ' The range goes back to 0 after each job, and Print_Summary and what_page_to_print
            ' read FromPage 0 as "print every page".
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        Try

            Select Case which_to_print
                Case "d"
                    Print_Detail(sender, e)
                Case "s"
                    Print_Summary(sender, e)
            End Select

        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' Each job, including one started from the preview window, starts from the first row and page.
        ul = 1
        print_page_count = 1
        what_page_am_i_on = 1
        do_i_print_this_page = True
    End Sub

    Public Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
    End Sub

    ''' <summary>
    ''' Each call draws one page: header rows, a column heading and rule, station rows until fewer
    ''' than three lines remain, then a footer rule and page number. The row cursor ul carries over
    ''' between calls. When a page range is set, pages before FromPage are laid out without drawing
    ''' their headers and footers, and the routine loops back to nxt_pg on the same Graphics.
    ''' </summary>
    Public Sub Print_Summary(ByRef sender As Object, ByRef e As Object)

        Dim linesPerPage As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = 10
        Dim topMargin As Single = 50
        Dim yPos As Single
        Dim blackPen As New Pen(Color.Black, 1)

        Try
nxt_pg:

            linesPerPage = 0
            yPos = 0
            count = 0
            leftMargin = 10
            topMargin = 50

            e.HasMorePages = False

            ' The row loop stops below linesPerPage - 3; with linesPerPage 60, rows fill counts 5
            ' to 56 and the footer still goes at row 80.
            linesPerPage = (e.MarginBounds.Height / printFont.GetHeight(e.Graphics))

            ' The header routine takes count by reference and hands it back advanced by 3.
            Print_Top_Header_Summary(e, _
                                     yPos, _
                                     count, _
                                     leftMargin, _
                                     topMargin, _
                                     blackPen)

            'line 1
            line = " User  Station  Date   Time"

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())
            End If

            count = count + 1
            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawLine(blackPen, _
                                    leftMargin, _
                                    yPos, _
                                    leftMargin + 775, _
                                    yPos)
            End If

            count = count + 1

            'line 3

            While count < linesPerPage - 3

                ' Empty entries are skipped without using a row, so ul can pass many Nothing
                ' entries on one page.
                If univers_index_line(ul) <> Nothing Then

                    line = " " & Mid(univers_index_line(ul), 1, 3) & Space(5) & Mid(univers_index_line(ul), 4, 3) & _
                                Space(4) & Mid(univers_index_line(ul), 7)

                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                    e.Graphics.DrawString(line, _
                    printFont, _
                    System.Drawing.Brushes.Black, _
                    leftMargin, _
                    yPos, _
                    New StringFormat())

                    count = count + 1

                End If

                ul = ul + 1
                ' Passing max_ul ends the report, and clearing line makes HasMorePages False
                ' below.
                If ul > max_ul Then

                    line = Nothing
                    Exit While

                End If

            End While

            ' If the loop stopped because the page was full, line still holds the last text drawn,
            ' so another page is requested.
            If line IsNot Nothing Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

            ' The footer rule and page number sit at rows 80 and 81, or right below the rows on a
            ' taller page.
            count = Math.Max(80, count)

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))


            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawLine(blackPen, _
                                    leftMargin, _
                                    yPos, _
                                    leftMargin + 775, _
                                    yPos)
            End If


            count = count + 1

            ' The page number follows 111 spaces of padding.
            line = "                            " & _
                               Space(83) & _
                               "Page " & Format(print_page_count, "##")

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())

            End If

            what_page_am_i_on = what_page_am_i_on + 1

            print_page_count = print_page_count + 1


            ' With no range set, one page is drawn per call, and the print system calls again
            ' while HasMorePages is True.
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Exit Sub
            End If

            ' Past the last requested page the job ends.
            If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                e.HasMorePages = False
                Exit Sub
            End If

            ' Example with FromPage 3: pages 1 and 2 are laid out undrawn and the routine loops,
            ' page 3 is drawn, the counter reaches 4, which exceeds 3, and the call returns.
            If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then

                Exit Sub

            End If

            GoTo nxt_pg

        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sets do_i_print_this_page from the dialog range: FromPage 0 prints every page, otherwise
    ''' only pages FromPage to ToPage print; with range 2-3, pages 1 and 4 are suppressed.
    ''' </summary>
    Public Sub what_page_to_print()

        Try

            'break out of old logic. if you want the page to print, make a test here

            do_i_print_this_page = True

            If PrintDialog1.PrinterSettings.FromPage <> 0 Then

                If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                    If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                    Else
                        do_i_print_this_page = False
                    End If
                Else
                    do_i_print_this_page = False
                End If
            End If

        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try

    End Sub

    ''' <summary>
    ''' Draws the same three header rows as the summary header, but centres the title by computing
    ''' its padding; the parameters are late-bound Objects, and count goes back to the caller
    ''' advanced by 3.
    ''' </summary>
    Public Sub Print_Top_Header_Detail(ByRef e As Object, _
                                    ByRef yPos As Object, _
                                    ByRef count As Object, _
                                    ByRef leftMargin As Object, _
                                    ByRef topMargin As Object, _
                                    ByRef blackPen As Object)

        Dim flot As Integer
        Dim temp_str As String


        Try

            line = Space(30) & "C O N T O S O   U N I V E R S   S Y S T E M (c) 2015" & Space(8) & _
                        "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())
            End If


            count = count + 1

            temp_str = "STATION LIST"
            ' (109 - 12) / 2 = 48.5, and CInt rounds half to even, giving 48 spaces on each side
            ' of the title.
            flot = CInt(((110 - 1) - Len(temp_str)) / 2)
            line = DateString & Space(flot) & temp_str & _
                                 Space(flot) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())
            End If


            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawLine(blackPen, _
                                    leftMargin, _
                                    yPos, _
                                    leftMargin + 775, _
                                    yPos)
            End If

            count = count + 1

        Catch ex As Exception
            MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Advances count from 0 to 3 for Print_Summary: a title row, a date, title and time row, and a
    ''' rule.
    ''' </summary>
    Public Sub Print_Top_Header_Summary(ByRef e As Object, _
                                    ByRef yPos As Object, _
                                    ByRef count As Object, _
                                    ByRef leftMargin As Object, _
                                    ByRef topMargin As Object, _
                                    ByRef blackPen As Object)

        Try


            line = Space(30) & "C O N T O S O   U N I V E R S   S Y S T E M (c) 2015" & Space(8) & _
                        "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())
            End If


            count = count + 1

            ' Fixed padding of 41 and 42 spaces sets the title between the 10-character date and
            ' the 8-character time.
            line = DateString & Space(41) & "STATION LIST" & _
                                                       Space(42) & TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawString(line, _
                printFont, _
                System.Drawing.Brushes.Black, _
                leftMargin, _
                yPos, _
                New StringFormat())
            End If


            count = count + 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))


            what_page_to_print()

            If do_i_print_this_page Then

                e.Graphics.DrawLine(blackPen, _
                                    leftMargin, _
                                    yPos, _
                                    leftMargin + 775, _
                                    yPos)
            End If

            count = count + 1

        Catch ex As Exception
            MsgBox("Print_Top_Header_Summary rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
