' Manages per-station slots and shared parameter files in the data directory for logon, logoff and
' system reset. Get_LSN claims the first free byte in a 255-byte station lock file and returns its
' 1-based position as the station number. ClearWorkStationParms uses that number to clear the
' station's block in the system parameter file and to raise or lower the on-line count, releasing
' the slot through Clear_LSN on logoff. Clear_Index_Rtn stores the Routines instance in the module
' field, then runs the reset in a fixed order: parameter file rewrite, index lock flags, scratch
' file cleanup, directory check.
Imports System.IO

Module SysParInit

    ''' <summary>
    ''' Set only by Clear_Index_Rtn and read by ResetSysPar, Delete_Misc_Files and
    ''' Check_For_Directories, so those helpers depend on Clear_Index_Rtn having assigned it first;
    ''' ClearWorkStationParms and Clear_LSN take their own parameter of the same name instead.
    ''' </summary>
    Dim uv As Routines

    ''' <summary>
    ''' Returns the claimed station number, from 1 to 255, or 0 on any failure. This includes all
    ''' slots being taken, because every exception, the ApplicationException below too, is caught by
    ''' the outer handler and logged, so callers must test for 0 rather than catch.
    ''' </summary>
    Public Function Get_LSN(ByVal unvlock_pathfile As String) As Integer
        Dim unvlock_filenumber As Integer
        Dim unvlockbuf(254) As Byte
        Dim rcd_number As Integer
        Dim ctr As Integer
        unvlock_filenumber = FreeFile()

        Try
            If File.Exists(unvlock_pathfile) = False Then
                'Get current record num
                Array.Clear(unvlockbuf, 0, 255)
                ' A new file is created with slot 1 already marked in use, so the first station on
                ' a fresh file gets 1.
                unvlockbuf(0) = 1
                rcd_number = 1
                'Creates/Writes LSN to UNVLOCK - inits if not on file 
                FileOpen(unvlock_filenumber, unvlock_pathfile, OpenMode.Binary)
                FilePut(unvlock_filenumber, unvlockbuf)
                FileClose(unvlock_filenumber)
            Else
                ' Opening is retried up to five times, 100 ms apart, on IOException only; the
                ' fifth failure is rethrown and ends in the outer handler as a result of 0, while
                ' other exceptions are rethrown at once.
                Dim retries As Integer = 0
                Dim maxRetries As Integer = 5
                While (retries < maxRetries)
                    Try
                        FileOpen(unvlock_filenumber, unvlock_pathfile, OpenMode.Binary)
                        Exit While
                    Catch ex As IOException

                        If (retries = maxRetries - 1) Then
                            Throw ex
                        Else
                            System.Threading.Thread.Sleep(100)
                            retries += 1
                        End If
                    Catch exf As Exception

                        Throw exf
                    End Try
                End While

                'Get current record num
                FileGet(unvlock_filenumber, unvlockbuf)

                ' The 255 bytes are read from position 1, so array index i maps to file byte i +
                ' 1. The scan starts at index 1 and stops at the first zero byte or at index 254;
                ' e.g. with bytes at indexes 0 and 1 in use, ctr stops at 2 and the station number
                ' is 3.
                ctr = 1
                While unvlockbuf(ctr) = 1 And ctr < 254
                    ctr += 1
                End While
                'Check to see if all lsns are already in use
                If unvlockbuf(ctr) = 1 Then
                    ' ctr only stops on a 1 when it has reached 254 with every scanned byte set,
                    ' meaning no free slot remains.
                    FileClose(unvlock_filenumber)
                    'No more station locks are available 
                    'Throw exc and let caller handle user notification
                    Throw New ApplicationException("No more stations are available for use, system reset required.")
                End If

                ' Converts the array index back to a 1-based file position, which is the value
                ' Clear_LSN later zeroes through uv.lsn.
                rcd_number = ctr + 1
                'Update LSN with In-use notification
                FilePut(unvlock_filenumber, CByte(1), rcd_number)
                FileClose(unvlock_filenumber)
            End If
        Catch ex As Exception

            rcd_number = 0
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "Security.GetLSN()")

        End Try
        Return rcd_number
    End Function

    ''' <summary>
    ''' Releases the station slot by writing 0 at byte position uv.lsn of the UNVLOCK file for this
    ''' user; the path is built by direct concatenation, so z_data_path must end with a separator.
    ''' Exceptions are not caught here.
    ''' </summary>
    Private Sub Clear_LSN(ByVal uv As Routines)
        'clears lsn on logoff
        Dim unvlockpath As String
        Dim unvlock_filenumber As Integer

        unvlockpath = uv.z_data_path & "UNVLOCK" & uv.z_user
        unvlock_filenumber = FreeFile()
        FileOpen(unvlock_filenumber, unvlockpath, _
                    OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

        FilePut(unvlock_filenumber, CByte(0), uv.lsn)
        FileClose(unvlock_filenumber)
    End Sub
    ''' <summary>
    ''' Acts only when the station holds a slot (lsn &gt; 0) and the file named by SysParName
    ''' exists; otherwise it does nothing. Errors other than the two ApplicationExceptions propagate
    ''' to the caller.
    ''' </summary>
    Public Sub ClearWorkStationParms(ByVal uv As Routines, _
                                     ByVal logon As Boolean)
        'the routine: if logging on clears out the work station specific parms
        'and determines if user has exceeded allowable number of workstations
        'if loggin off, clears out the work station specific parms for LSN
        'also;determines if sysadmin has enabled enter mode
        Dim sys_filenumber As Integer
        Dim sysbuf() As Byte
        Dim sys_parm_name As String
        Dim cur_user_num As Byte
        sys_parm_name = uv.SysParName
        ReDim sysbuf(199)

        If uv.lsn > 0 AndAlso File.Exists(sys_parm_name) Then
            sys_filenumber = FreeFile()
            'Init read buffer
            Array.Clear(sysbuf, 0, 200)
            'Open sys_parm file
            FileOpen(sys_filenumber, sys_parm_name, _
                        OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            ' Each station owns a 200-byte block at (lsn * 50 + 50) * 4 + 1; for lsn 3 that is
            ' 801, so bytes 801 to 1000 are zeroed first, on logon and logoff alike.
            Seek(sys_filenumber, (uv.lsn * 50 + 50) * 4 + 1)
            FilePut(sys_filenumber, sysbuf)
            ' Byte 49 holds the on-line station count, read here for both branches.
            FileGet(sys_filenumber, cur_user_num, 49)
            'if logging on
            '  get byte 50-user capacity and 51-enter-mode
            If logon = True Then
                'puts lsn # in position 50
                FilePut(sys_filenumber, CByte(1), (uv.lsn * 50 + 50) * 4 + 1)
                Dim user_capacity As Byte
                Dim enter_mode As Byte
                ' ResetSysPar writes 255 here, so after a reset up to 255 stations may log on.
                FileGet(sys_filenumber, user_capacity, 50)
                FileGet(sys_filenumber, enter_mode, 51)
                'increment cur_user_num and and
                'put in new on-line station number
                cur_user_num += 1
                ' Both refusal checks close the file before throwing and leave byte 49 unchanged,
                ' but the station block has already been cleared and marked with 1 above.
                If cur_user_num > user_capacity Then
                    FileClose(sys_filenumber)
                    Throw New ApplicationException _
                            ("Maximum number of users already on system.")
                End If
                If enter_mode > 0 Then
                    FileClose(sys_filenumber)
                    Throw New ApplicationException _
                            ("Database shut down for configuration editing.")
                End If
                ' The incremented count is stored only when both checks pass.
                FilePut(sys_filenumber, cur_user_num, 49)
            Else
                ' The slot is freed in the lock file before the count is lowered.
                Clear_LSN(uv)
                'decrement new on-line station number
                If cur_user_num > Byte.MinValue Then
                    ' Guarded so a count already at zero stays at zero instead of going below it.
                    cur_user_num -= CByte(1)
                    FilePut(sys_filenumber, cur_user_num, 49)
                End If
            End If

            FileClose(sys_filenumber)
        End If
    End Sub
    '*********************************************************************
    Public Sub Clear_Index_Rtn(ByVal rtn As Routines)
        'intermediate indexes -- hash tables are cleared
        'only indexes which have the characteristics of ROLLBACK=YES
        'ROLLBACK ENTRIES = 0 but which have been KILLED require a CLEAR-FILE
        'Clear-File provided on most specific page of Table Utilities
        'Pages 0-8.
        uv = rtn
        'index files if of little importance - the records
        'are automatically created as the substitution is performed

        ResetSysPar()

        ' Each call passes the file name, the position of its 2-byte table count and its record
        ' length; Clear_Lock_Flags handles errors per file, so a failure in one is logged and the
        ' rest are still processed.
        Clear_Lock_Flags(uv.z_data_path, "u030nx70.usr", 14, 60)    'Daily Notes
        Clear_Lock_Flags(uv.z_data_path, "u095nx70.usr", 2, 309)
        Clear_Lock_Flags(uv.z_data_path, "u111nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u121nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u133nx70.usr", 2, 82)
        Clear_Lock_Flags(uv.z_data_path, "u139nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u155nx70.usr", 2, 420)            'Inbox
        Clear_Lock_Flags(uv.z_data_path, "u202nx70.usr", 2, 78)
        Clear_Lock_Flags(uv.z_data_path, "u203nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u232nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u233nx71.usr", 2, 50)
        Clear_Lock_Flags(uv.z_data_path, "u233nx72.usr", 2, 50)
        Clear_Lock_Flags(uv.z_data_path, "u233nx73.usr", 2, 50)
        Clear_Lock_Flags(uv.z_data_path, "u234nx70.usr", 2, 49)
        Clear_Lock_Flags(uv.z_data_path, "u237nx70.usr", 2, 52)
        Clear_Lock_Flags(uv.z_data_path, "u241nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u471nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u811nx70.usr", 2, 46)
        Clear_Lock_Flags(uv.z_data_path, "u812nx70.usr", 2, 46)

        ' Runs after the lock flags are cleared; its errors are logged without stopping the
        ' routine.
        Delete_Misc_Files()

        ' Only a missing CAT directory makes Check_For_Directories return True, and this is the
        ' one step of the reset that raises an exception to the caller.
        If Check_For_Directories() Then
            Throw New ApplicationException("Univers system configuration failure.")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the 400-byte U011NS record for this version and user and resets its entry capacity,
    ''' enter-mode and commit flags, then clears two bytes in the U015NS file. A throw anywhere,
    ''' including the LastPPN check, skips every later step here, the U015NS update included.
    ''' </summary>
    Private Sub ResetSysPar()

        Dim syspar_filenumber As Integer
        Dim syspar_parm_name As String
        Dim bytebuffer() As Byte
        Dim workingarea As String
        Dim lastppnstring As Long
        Dim lockfile As String

        syspar_parm_name = uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user
        syspar_filenumber = FreeFile()
        ReDim bytebuffer(399)
        workingarea = Space(4)
        Try


            ' An existing file is read, deleted and rewritten from the buffer, so the new file is
            ' exactly the 400-byte buffer and nothing beyond it.
            If File.Exists(syspar_parm_name) Then
                FileOpen(syspar_filenumber, syspar_parm_name, OpenMode.Binary)
                FileGet(syspar_filenumber, bytebuffer)
                FileClose(syspar_filenumber)
                File.Delete(syspar_parm_name)
                FileOpen(syspar_filenumber, syspar_parm_name, OpenMode.Binary)
                FilePut(syspar_filenumber, bytebuffer)

            Else
                'else, gets created during logon processing, reset it!
                Array.Clear(bytebuffer, 0, 400)
                ' A missing file is created as 400 zero bytes with initial fields at positions 1,
                ' 5, 41 and 55, built from the user suffix and fixed values.
                FileOpen(syspar_filenumber, syspar_parm_name, OpenMode.Binary)
                FilePut(syspar_filenumber, bytebuffer)
                workingarea = "N" & uv.z_user & Chr(0)
                FilePut(syspar_filenumber, workingarea, 1)
                workingarea = uv.z_user
                FilePut(syspar_filenumber, workingarea, 5)
                workingarea = Chr(15) & "B?" & Chr(0)
                FilePut(syspar_filenumber, workingarea, 41)
                FilePut(syspar_filenumber, CByte(34), 55)
            End If


            ' workingarea is four characters long in both branches, which sets how many are read
            ' from position 45. The first three are put in reverse order and followed by Chr(0)
            ' before conversion.
            FileGet(syspar_filenumber, workingarea, 45)
            lastppnstring = Routines.Convert_String_to_True_Integer _
                (Mid(workingarea, 3, 1) & Mid(workingarea, 2, 1) & _
                    Mid(workingarea, 1, 1) & Chr(0))
            'fail if the last PPN exceeds the maximum value
            If lastppnstring < 999999 Then
                ' The field at 41 is rewritten with the same value used when creating the file,
                ' but only when the value is below 999999; otherwise the throw skips every write
                ' after this point.
                workingarea = Chr(15) & "B?" & Chr(0)
                FilePut(syspar_filenumber, workingarea, 41)
            Else
                Throw New ApplicationException("LastPPN greater than maximum allowed value (999,999)")
            End If

            'Set maxEntryUser Count to default of 255
            FilePut(syspar_filenumber, CByte(255), 50)
            'Set enterModeEnabled false
            FilePut(syspar_filenumber, CByte(0), 51)
            'Set CommitMode Enabled false
            FilePut(syspar_filenumber, CByte(0), 59)
            ' Zeroes positions 317 to 400, the last 84 bytes of the record (317 + 84 - 1 = 400).
            ReDim bytebuffer(83)
            Array.Clear(bytebuffer, 0, 84)
            FilePut(syspar_filenumber, bytebuffer, 317)
            FileClose(syspar_filenumber)

            ' The U015NS file is edited only when present, setting bytes 253 and 254 to 0.
            lockfile = uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user

            If File.Exists(lockfile) Then
                FileOpen(syspar_filenumber, lockfile, OpenMode.Binary)
                FilePut(syspar_filenumber, CByte(0), 253)
                FilePut(syspar_filenumber, CByte(0), 254)
                FileClose(syspar_filenumber)
            End If

        Catch ex As Exception

            ' Errors are logged and any open file is closed, and Clear_Index_Rtn carries on with the lock files.
            FileClose(syspar_filenumber)
            My.Application.Log.WriteException(ex, TraceEventType.Critical, "ResetSysPar()")

        End Try

    End Sub

    ''' <summary>
    ''' Clears the lock byte at the start of each table record in one index file: position 1 for the
    ''' first table and (n - 1) * rcd_lgth + 1 for table n, e.g. 47 and 93 for tables 2 and 3 with
    ''' rcd_lgth 46. A missing file is skipped.
    ''' </summary>
    Private Sub Clear_Lock_Flags(ByVal lock_path As String, _
                                  ByVal lock_file As String, _
                                 ByVal nr_of_tables_location As Integer, _
                                 ByVal rcd_lgth As Integer)


        Dim workingarea As String = Space(2)
        Dim ctr1 As Integer
        Dim nr_of_tables As Short
        Dim offset As Integer
        Dim lock_file_nr As Integer

        Try
            If File.Exists(lock_path & lock_file) Then
                lock_file_nr = FreeFile()
                'clears table lock bytes
                FileOpen(lock_file_nr, lock_path & lock_file, OpenMode.Binary)
                ' Without a position the write goes to byte 1, the current position right after
                ' opening, which clears table 1 so the loop can start at 2.
                FilePut(lock_file_nr, CByte(0))
                ' workingarea is two characters, so two bytes are read at nr_of_tables_location
                ' and converted to the table count.
                FileGet(lock_file_nr, workingarea, nr_of_tables_location)
                nr_of_tables = Routines.Convert_String_to_Integer(workingarea)
                ' A count of 0 or 1 skips the loop.
                For ctr1 = 2 To nr_of_tables
                    offset = (ctr1 - 1) * rcd_lgth + 1
                    FilePut(lock_file_nr, Chr(0), offset)
                Next
                FileClose(lock_file_nr)

            End If

        Catch ex As Exception

            My.Application.Log.WriteException(ex, TraceEventType.Error, "ClearLockFlags(" & lock_file & ")")

        End Try

    End Sub
    '*********************************************************************
    Private Sub Delete_Misc_Files()
        Dim todeletename As String
        Dim filerecord() As Byte
        Dim filerecordnumber As Integer


        ' Deletes scratch files matching the patterns in z_data_path and in the current directory,
        ' then recreates PPNLOCK.DAT as 765 zero bytes. One Try covers all three steps, so a
        ' failed delete stops the rest, the PPNLOCK.DAT reset included, and is only logged.
        Try

            'delete sketch, sktchout and nul files
            'cleans up sketch & output files and nul files
            For Each filename As String In My.Computer.FileSystem.GetFiles( _
                uv.z_data_path, FileIO.SearchOption.SearchTopLevelOnly, _
                "sketch.0*", "sketch.1*", "sketch.2*", "sktchout.0*", "sktchout.1*", "sktchout.2*", "nul*.*", "ppnlock.dat")

                ' Only the name after the last backslash is kept and rejoined to z_data_path,
                ' which relies on z_data_path ending with a separator.
                todeletename = Trim(filename.Substring(filename.LastIndexOf("\") + 1))
                File.Delete(uv.z_data_path & todeletename)
            Next

            'cleans out trace/print files in current directory accrues 
            For Each pathfile As String In My.Computer.FileSystem.GetFiles(CurDir(), FileIO.SearchOption.SearchTopLevelOnly, _
                                                                           "U040NDAT.*", _
                                                                           "PRINTER.0*", _
                                                                           "PRINTER.1*", _
                                                                           "PRINTER.2*")
                todeletename = Trim(pathfile.Substring(pathfile.LastIndexOf("\") + 1))
                File.Delete(CurDir() & "\" & todeletename)
            Next

            filerecordnumber = FreeFile()

            'initializes ppnlock
            ReDim filerecord(764)
            Array.Clear(filerecord, 0, 765)
            ' ppnlock.dat is among the patterns deleted above, so on a case-insensitive file
            ' system this creates it afresh at 765 bytes.
            FileOpen(filerecordnumber, uv.z_data_path & "PPNLOCK.DAT", OpenMode.Binary)
            FilePut(filerecordnumber, filerecord)
            FileClose(filerecordnumber)

        Catch ex As Exception

            My.Application.Log.WriteException(ex, TraceEventType.Error, "Delete_Misc_Files()")

        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when no CAT directory exists under z_data_path; GIS, PICTURE, SKETCH, SNAP
    ''' and WHATIF are created when missing.
    ''' </summary>
    Private Function Check_For_Directories() As Boolean

        Dim Cat_Present As Boolean
        Dim Curr_Directory As String
        Dim Current_File As String
        Dim abort_setup As Boolean
        Dim gis_Exists As Boolean
        Dim pict_Exists As Boolean
        Dim sketch_Exists As Boolean
        Dim snap_Exists As Boolean
        Dim whatif_Exists As Boolean

        abort_setup = False

        Try

            Cat_Present = False
            gis_Exists = False
            pict_Exists = False
            sketch_Exists = False
            snap_Exists = False
            whatif_Exists = False
            Curr_Directory = uv.z_data_path
            ' Dir with FileAttribute.Directory lists files as well as directories, so GetAttr
            ' filters for directories; names are compared upper-cased, so case is ignored.
            Current_File = Dir(Curr_Directory, FileAttribute.Directory)
            Do While Current_File <> ""
                If (GetAttr(Curr_Directory & Current_File) And FileAttribute.Directory) = vbDirectory Then
                    Select Case Current_File.ToUpper
                        Case "CAT"
                            Cat_Present = True
                        Case "GIS"
                            gis_Exists = True
                        Case "PICTURE"
                            pict_Exists = True
                        Case "SKETCH"
                            sketch_Exists = True
                        Case "SNAP"
                            snap_Exists = True
                        Case "WHATIF"
                            whatif_Exists = True
                    End Select
                End If
                Current_File = Dir()
            Loop
            If Cat_Present = False Then
                ' The flag is set before throwing because the Catch below swallows the exception,
                ' leaving the return value as the only signal Clear_Index_Rtn gets; none of the
                ' other directories are created in that case.
                abort_setup = True
                Throw New ApplicationException("CAT Directory not present. " & uv.z_data_path)
            End If
            If gis_Exists = False Then
                MkDir(uv.z_data_path & "GIS")
            End If
            If pict_Exists = False Then
                MkDir(uv.z_data_path & "PICTURE")
            End If
            If sketch_Exists = False Then
                MkDir(uv.z_data_path & "SKETCH")
            End If
            If snap_Exists = False Then
                MkDir(uv.z_data_path & "SNAP")
            End If
            If whatif_Exists = False Then
                MkDir(uv.z_data_path & "WHATIF")
            End If

        Catch ex As Exception

            ' A MkDir failure also lands here but leaves abort_setup False, so the reset is not
            ' aborted.
            My.Application.Log.WriteException(ex, TraceEventType.Error, "Check_For_Directories()")

        End Try

        Check_For_Directories = abort_setup

    End Function

End Module
