Option Strict Off

''' <summary>
''' One audit entry from the 58-byte audit file; ModuleAccess byte i pairs with ModuleList(i).
''' </summary>
Public Class AuditRec
    Friend RecNo As Integer
    Friend User As String
    Friend LoggedOn As DateTime
    Friend LoggedOff As DateTime
    ''' <summary>
    ''' The declared bound NumberMods gives 35 bytes, indexes 0 to 34; Accesses reads only 0 to 33.
    ''' </summary>
    Friend ModuleAccess(NumberMods) As Byte
    Friend Const NumberMods As Integer = 34
    Private Shared ModuleList() As String = New String() {"020", "030", "040", "071", "075", "095", "111", "121", _
                                                          "133", "139", "155", "191", "192", "201", "202", "203", _
                                                          "232", "233", "234", "235", "237", "241", "261", "281", _
                                                          "401", "463", "471", "507", "531", "811", "812", "901", _
                                                           "925", "999"}

    Public ReadOnly Property EntryNum() As Integer
        Get
            Return RecNo
        End Get
    End Property

    Public ReadOnly Property UserInits() As String
        Get
            Return User
        End Get
    End Property

    Public ReadOnly Property TimeOn() As DateTime
        Get
            Return LoggedOn
        End Get
    End Property


    Public ReadOnly Property TimeOff() As DateTime
        Get
            Return LoggedOff
        End Get
    End Property


    ''' <summary>
    ''' Lists the code of every module whose flag byte is exactly 1, each followed by a space; empty
    ''' when none is set.
    ''' </summary>
    Public ReadOnly Property Accesses() As String
        Get
            Dim Index As Integer
            Dim outstr As New System.Text.StringBuilder

            For Index = 0 To NumberMods - 1
                If ModuleAccess(Index) = 1 Then outstr.Append(ModuleList(Index) & " ")
            Next
            Return outstr.ToString
        End Get
    End Property
End Class

Public Class AuditLog

    ''' <summary>
    ''' DO NOT RUN IF SYSTEM IS IN USE.  ALL AUDIT RECORDS WILL BE DELETED
    ''' </summary>
    Public Shared Sub Reset(ByVal uv As Routines)
        ''reset audit logging by deleting all existing records and flagging
        'the sys record with a zero for the next available record number.
        Dim s, svar As String
        Dim Conflict As Boolean

        s = Space(4)
        ' The sys parameter file must be open as file 1 because GetSys and PutSys use file 1.
        Dim dataset As String = uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user
        svar = uv.z_data_path & "U089NA" & uv.z_ver & uv.z_user

        ' Deleting the audit file drops every entry, so the next assignAuditRec starts again at
        ' record 2 and rewrites the header.
        If IO.File.Exists(svar) Then IO.File.Delete(svar)

        FileOpen(1, dataset, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)

        Conflict = False
        ' Zero the two-byte pointer in sys record 15; PutSys returns True when another station
        ' changed it meanwhile, so read and try again.
        Do
            GetSys(15, s)
            svar = s
            Mid(s, 1, 2) = StrDup(2, Chr(0))
            Conflict = PutSys(15, svar, s, uv.lsn)
        Loop While Conflict = True

        FileClose(1)
    End Sub

    Public Shared Sub assignAuditRec(ByVal uv As Routines)
        Dim RecNumber, month, day, year, hour, minute As Integer
        Dim retstr, s, svar As String
        Dim BootNum As Integer
        Dim dt As DateTime

        ' File 1 must be the sys parameter file for GetSys and PutSys.
        FileOpen(1, uv.SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
        BootNum = 15
        s = Space(4)
Top:
        GetSys(BootNum, s)
        svar = s
        ' A nonzero third byte of sys record 15 holds off every station; wait a second and reread.
        If Asc(Mid(s, 3)) > 0 Then
            System.Threading.Thread.Sleep(1000)
            GoTo Top
        End If

        RecNumber = Routines.Convert_String_to_Integer(Left(s, 2))       'find next available record and reserve it via 2nd byte
        If RecNumber < 0 Then Throw New System.ApplicationException("Audit record pointer is corrupt.")
        ' 32767 is the largest Short, so one more entry could not be stored in the two-byte
        ' pointer.
        If RecNumber = 32767 Then Throw New System.ApplicationException("Audit system at capacity - notify System Administrator.")

        RecNumber += 1
        ' Record 1 holds the header line, so after a reset (pointer 0) the first entry is record
        ' 2.
        If RecNumber = 1 Then RecNumber = 2

        Mid(s, 1, 2) = Routines.Convert_Integer_to_String(CShort(RecNumber))
        ' The number is reserved only once PutSys returns False, meaning no other station claimed
        ' it first.
        If PutSys(BootNum, svar, s, uv.lsn) = True Then GoTo Top 'if someone else took that number, try again

        ' Bytes 2-3 of sys record lsn*50+51 keep this station's entry number for closeAuditRec;
        ' for lsn 2 that is record 151.
        FileGet(1, s, (uv.lsn * 50) + 51, True)      'now record the new record number in the user's sys record so it can be used as a pointer at sign off
        Mid(s, 2, 2) = Routines.Convert_Integer_to_String(CShort(RecNumber))
        FilePut(1, s, (uv.lsn * 50) + 51, True)


        FileOpen(3, uv.AuditFileName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 58)
        retstr = Space(58)

        If RecNumber = 2 Then
            Mid(retstr, 1) = uv.z_ver & uv.z_user & " Univers -- (c) 1988, 2012 -- Ixrolia Technologies Inc"
            FilePut(3, retstr, 1, True)
        End If

        dt = Now()
        month = DateAndTime.Month(dt)
        day = DateAndTime.Day(dt)
        year = DateAndTime.Year(dt)
        hour = DateAndTime.Hour(dt)
        minute = DateAndTime.Minute(dt)

        Dim status As Integer = 1
        Dim mod_index As Integer = 128  '<-- 34 modules, indicate by setting the high bit in one of the bytes corresponding to the module accessed
        ' Bytes 1-6 hold sign-on month, day, two-byte year, hour and minute; 7-12 hold sign-off
        ' the same way; 13-17 hold user ID, status and module index; 19-52 hold module flags
        ' written at sign-off.
        retstr = StrDup(58, Chr(0))
        Mid(retstr, 1, 6) = Chr(month) & Chr(day) & Routines.Convert_Integer_to_String(CShort(year)) & Chr(hour) & Chr(minute)   'this also handles year 2000 issue
        Mid(retstr, 13, 5) = uv.userID & Chr(status) & Chr(mod_index)

        FilePut(3, retstr, RecNumber, True)
        FileClose(3)
        ' Closing all files also releases file 1.
        FileClose()
    End Sub


    Public Shared Sub closeAuditRec(ByVal uv As Routines)
        Dim s, svar2 As String
        Dim logindex As Short
        Dim dt As Date
        Dim ModuleFlags As String = StrDup(34, Chr(0))

        'close audit record
        FileOpen(1, uv.SysParName, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        ' With 4-byte records, record R starts at byte (R-1)*4+1, so this reads bytes 2-3 of
        ' record lsn*50+51, the pointer saved at sign-on; for lsn 2, byte 602.
        FileGet(1, logindex, ((uv.lsn * 50) + 50) * 4 + 2)
        ' 34 module flag bytes starting at record lsn*50+91, one per entry in ModuleList.
        FileGet(1, ModuleFlags, ((uv.lsn * 50) + 50) * 4 + 161, False)
        ' Record 1 is the header and 0 is no record, so a value below 2 means no entry was
        ' assigned.
        If logindex < 2 Then
            FileClose(1)
            Throw New System.ApplicationException("Audit record pointer is corrupt")
        End If

        FileOpen(3, uv.AuditFileName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 58)
        dt = Now()
        svar2 = Chr(Month(dt)) & Chr(DateAndTime.Day(dt)) & Routines.Convert_Integer_to_String(CShort(Year(dt)))
        svar2 = svar2 & Chr(DateAndTime.Hour(dt)) & Chr(Minute(dt))       'this also handles year 2000 issue

        s = Space(58)
        FileGet(3, s, logindex, True)
        Mid(s, 7, 6) = svar2 'mark the signoff time
        Mid(s, 19, 34) = ModuleFlags
        FilePut(3, s, logindex, True)

        FileClose()  'Close the Audit and SysParameter files
    End Sub

End Class

Public Class AuditList

    Private logdataset, syspar As String
    Private uv As Routines
    Private _auditrec As AuditRec
    Private loglist As List(Of AuditRec)

    Public Sub New(ByVal rtn As Routines)
        uv = rtn
        syspar = uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user
        logdataset = uv.z_data_path & "U089NA" & uv.z_ver & uv.z_user
    End Sub

    ''' <summary>
    ''' Reads the audit entries, records 2 up to the pointer in sys record 15, for the report's binding source.
    ''' </summary>
    Public Function AuditRecs() As List(Of AuditRec)
        Dim s, retstr As String
        Dim RecNumber As Integer

        loglist = New List(Of AuditRec)
        s = Space(4)
        ' File 1 must be the sys parameter file for GetSys.
        FileOpen(1, syspar, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)
        GetSys(15, s)
        FileClose(1)
        RecNumber = Routines.Convert_String_to_Integer(Left(s, 2))
        If Not IO.File.Exists(logdataset) Then Return loglist

        FileOpen(3, logdataset, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 58)
        For r As Integer = 2 To RecNumber
            retstr = Space(58)
            FileGet(3, retstr, r, True)
            _auditrec = New AuditRec
            _auditrec.RecNo = r
            _auditrec.User = Mid(retstr, 13, 3)
            _auditrec.LoggedOn = AuditTime(Mid(retstr, 1, 6))
            _auditrec.LoggedOff = AuditTime(Mid(retstr, 7, 6))
            For i As Integer = 0 To AuditRec.NumberMods - 1
                _auditrec.ModuleAccess(i) = Asc(Mid(retstr, 19 + i, 1))
            Next
            loglist.Add(_auditrec)
        Next
        FileClose(3)
        Return loglist
    End Function

    ''' <summary>
    ''' Month, day, two-byte year, hour, minute as the audit record holds them; a session not yet
    ''' signed off has zeros and gives DateTime.MinValue.
    ''' </summary>
    Private Shared Function AuditTime(ByVal t As String) As DateTime
        If Asc(Mid(t, 1, 1)) = 0 Then Return DateTime.MinValue
        Return New DateTime(Routines.Convert_String_to_Integer(Mid(t, 3, 2)), Asc(Mid(t, 1, 1)), Asc(Mid(t, 2, 1)), _
                            Asc(Mid(t, 5, 1)), Asc(Mid(t, 6, 1)), 0)
    End Function

End Class
