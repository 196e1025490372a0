Option Explicit On
Imports Microsoft.VisualBasic
Imports System.io
Imports System.IO.File

''' <summary>
''' Holds every user's key, six-character password slot and read/write level in memory as parallel
''' strings, where slot n sits at characters 2n-1..2n, 6n-5..6n and n. Changes reach the security
''' file only through PutSecur.
''' </summary>
Public Class Security

#Region "Declarations"
    'pointer to Univers System Analyzer
    Private uv As Routines
    'Buffer Strings
    Private Initial As String
    'Univers passwords are stored in the 15 NS file as 6 character strings.
    Private PsWd As String
    'Read/Write Security Level String for Univers Modules.  R/W levels range from 0 to 255
    Private RWLvl As String
    'Module Access Variable
    Private ModAcc As String
    'Current Minimum Password Length
    Private MinPWLen As String
    'Number of Enabled Security Accounts Variable
    Private NbrPsWd As Integer
    'Current Security Account Pointer Variable
    Private PsWdPtr As Integer
    'string to hold the id for the support user
    Private SupportID As String = "@#$"
    ''' <summary>
    ''' True when the security file existed at construction and its contents were loaded.
    ''' </summary>
    Private Activated As Boolean
    ''' <summary>
    ''' Set only by a successful adminLock and cleared by adminRelease; mirrors byte 253 of record 1
    ''' for this session.
    ''' </summary>
    Private AdminHasLock As Boolean
    ''' <summary>
    ''' Raised by any in-memory edit and cleared only at the end of PutSecur, so it tells whether
    ''' there are unsaved changes.
    ''' </summary>
    Private Dirty As Boolean
    'Univers Buffer String for System file accesses
    Private SysBuf As String
    'Univers Buffer String for Security (file 15 NS000000) accesses
    Private SecurBuf As String
    'Older Versions
    Private OldInitial As String
    ''' <summary>
    ''' Snapshot of the passwords as loaded; PutSecur compares against it to tell local edits from
    ''' untouched slots.
    ''' </summary>
    Private OldPsWd As String
    ''' <summary>
    ''' Initials alphabet: each character's 1-based position here (1..31) fits in five bits, which
    ''' compressInitials relies on. Position 5 is a space and 'A' is 6.
    ''' </summary>
    Private Const ValidChars As String = "1234 ABCDEFGHIJKLMNOPQRSTUVWXYZ"
#End Region

#Region "Properties"
    Public ReadOnly Property isLive() As Boolean
        Get
            Return Activated
        End Get
    End Property

    Public ReadOnly Property Changed() As Boolean
        Get
            Return Dirty
        End Get
    End Property
    Public ReadOnly Property userIsAdmin() As Boolean
        Get
            ' Slot 1 is the account Initialize creates first, and the support login in
            ' PasswordCheck also sets the pointer to 1.
            Return PsWdPtr = 1
        End Get
    End Property

    Public ReadOnly Property LockedByAdmin() As Boolean
        Get
            Return AdminHasLock
        End Get
    End Property

    Public ReadOnly Property userCount() As Integer
        Get
            Return NbrPsWd
        End Get
    End Property
    Public ReadOnly Property userPos() As Integer
        Get
            Return PsWdPtr
        End Get
    End Property

    Public ReadOnly Property ReadWriteLvl() As Byte
        Get
            If PsWdPtr > 0 Then
                ' Levels are one character per slot, so the slot number indexes RWLvl directly and
                ' the level is that character's code (0..255).
                Return CByte(Asc(Mid(RWLvl, PsWdPtr, 1)))
            Else
                Return 0 'HOPEFULLY THIS WILL NOT HAPPEN
            End If
        End Get
    End Property
    Public ReadOnly Property ModAccList() As Byte()
        Get
            ' Code page 0 selects the default encoding, turning each module access character into
            ' a byte.
            Dim replyBytes() As Byte = System.Text.Encoding.GetEncoding(0).GetBytes(ModAcc)
            Return replyBytes
        End Get
    End Property


    Friend Property ModuleAccess() As String
        Get
            Return ModAcc
        End Get
        Set(value As String)
            ' Keeps the module access string at its fixed width of 34 before marking the data
            ' unsaved.
            ModAcc = Routines.Pad_With_Nulls(value, 34)
            Dirty = True
        End Set
    End Property
#End Region

#Region "Constructor/Init"
    Public Sub New(ByRef rtn As Routines)
        'store a pointer to the Univers System Analyzer
        uv = rtn

        'check whether security file exists
        If IO.File.Exists(uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user) Then
            Me.Activated = True

            GetSecur()
        Else
            'check the system security settings for non-zero values
            OpnSysPar()
            GetSys(14, SysBuf)
            FileClose()

            ' With binary string comparison, three nulls is the smallest possible three-character
            ' string. Any nonzero character among the first two and the last of the system record
            ' therefore counts as configured security whose file is absent.
            If Left(SysBuf, 2) & Right(SysBuf, 1) > StrDup(3, New String(vbNullChar, 1)) Then
                Throw New ApplicationException("Univers security corrupted.")
            Else
                Me.Activated = False
            End If
        End If
        ' No one is logged on yet, so ReadWriteLvl returns 0 and userIsAdmin is False until
        ' PasswordCheck sets a slot.
        PsWdPtr = 0
        Dirty = False
    End Sub

    'initial security setup
    Friend Sub Initialize(ByVal secAdmin As String, ByVal passWord As String)
        ' Creates nine slots. Initial gets 2 + 16 = 18 characters, PsWd gets 6 + 48 = 54 and RWLvl
        ' 1 + 8 = 9, all matching 9 users. Only slot 1 is filled, with level 255.
        NbrPsWd = 9

        MinPWLen = "6"
        'secAdmin is always the first entry
        Initial = Routines.Convert_Integer_to_String(Me.compressInitials(secAdmin)) & StrDup(16, New String(vbNullChar, 1))

        ' Pads the password with nulls to the six-character slot width. A password longer than six
        ' gives StrDup a negative count, which raises an error.
        PsWd = passWord & StrDup(CInt(Val(MinPWLen)) - Len(passWord), New String(vbNullChar, 1)) &
            StrDup(8 * CInt(Val(MinPWLen)), New String(vbNullChar, 1))
        RWLvl = StrDup(1, Chr(255)) & StrDup(8, New String(vbNullChar, 1))
        ModAcc = StrDup(34, New String(vbNullChar, 1))
        Const Customer As String = "  Univers -- (c) 1988, 2015 -- Brook-Lane-Systems Co.  "
        Dim Buffer As String = uv.z_ver & uv.z_user & Customer & StrDup(191, New String(vbNullChar, 1))
        OpnSysPar()
        OpnSecPar()
        ' Record 1 ends with this session number; bytes 253 and 254 of record 1 serve as the admin
        ' lock and write lock used elsewhere.
        SecurBuf = Buffer & Chr(uv.lsn) & vbNullChar
        FilePut(2, SecurBuf, 1, True)

        SecurBuf = StrDup(254, New String(vbNullChar, 1))
        ' Zeroes records 2-25 so PutSecur starts from a blank file body. PutSecur(False) skips the
        ' merge because there are no earlier passwords to merge.
        For I = 2 To 25
            FilePut(2, SecurBuf, I, True)
        Next
        ' FileClose with no arguments closes both channels; PutSecur reopens them itself.
        FileClose()
        PutSecur(False)
    End Sub
#End Region

#Region "User Logon and Password"
    Public Function PasswordCheck(ByRef userInitials As String, ByRef userPasswd As String, Optional ByVal PasWrdTyp As Integer = 0) As Boolean
        ' The support ID overrides whatever mode the caller asked for.
        If userInitials = SupportID Then
            PasWrdTyp = -2
        End If

        Select Case PasWrdTyp
            Case -3 'return support password
                Dim sup As String = SupportPswd()
                userPasswd = sup

                Return True

            Case -2 'check against support password
                Dim sup As String = SupportPswd()
                ' Returned through ByRef so the caller shows a placeholder rather than the support
                ' ID.
                userInitials = "***"
                If UCase(userPasswd) = UCase(sup) Then
                    PsWdPtr = 1
                    Return True
                Else
                    Return False
                End If

            Case 0 'regular user password
                ' The pointer is stored before the password is compared, and findPosition returns
                ' 0 for unknown or invalid initials.
                PsWdPtr = findPosition(userInitials)
                If (PsWdPtr = 0) Then Return False
                ' Password checks ignore case; slot n occupies characters 6n-5 to 6n, e.g. slot 3
                ' is characters 13-18.
                If (UCase(userPasswd) = UCase(Mid(PsWd, (PsWdPtr * 6) - 5, 6))) Then
                    'password correct
                    Return True
                Else
                    Return False    'failed, bad password
                End If

            Case Else
                Return False
        End Select
    End Function

    'generate the support password, independent of the instance
    Friend Shared Function SupportPswd(Optional ByVal mmddyyyy As String = "") As String
        Dim M As Integer
        Dim D As Integer
        Dim Y As Integer

        ' Accepts an explicit eight-digit month-day-year string; otherwise takes the current date
        ' from DateString, whose month-day-year layout puts the day at characters 4-5.
        If Len(mmddyyyy) = 8 Then
            M = Val(Left(mmddyyyy, 2))
            D = Val(Mid(mmddyyyy, 3, 2))
            Y = Val(Right(mmddyyyy, 4))
        Else
            M = Val(Left(DateString, 2))
            D = Val(Mid(DateString, 4, 2))
            Y = Val(Right(DateString, 4))
        End If

        ' Folds day, month and the distance of the year from 2000 into a single numeric seed.
        Dim L As Double = D * 1000 + M / 2 * 100 + Math.Abs(Y - 2000)

        ' Calling Rnd with a negative argument and then Randomize with a value makes the generator
        ' repeatable, so the same date always yields the same six letters in any instance.
        Dim J As Integer = Int(Rnd(-1))
        Randomize(L)

        Dim s As String = Space(6)
        For J = 1 To 6
            ' Int(Rnd*26) is 0..25, so adding 65 gives uppercase letters A to Z.
            Mid(s, J, 1) = Chr(Int(Rnd(1) * 26) Mod 26 + 65)
        Next J
        Return s
    End Function
#End Region

    'Routine to get the stored login and access data for all users registered in Univers
    Friend Function userList() As String()()
        ' Sized NbrPsWd + 1 so users are indexed from 1; element 0 is left as Nothing.
        Dim User(NbrPsWd)() As String

        For indx As Integer = 1 To NbrPsWd
            Dim loginData(2) As String
            loginData(0) = decompressInitials(Initial, indx)
            loginData(1) = Mid(PsWd, (indx * 6) - 5, 6)
            loginData(2) = Mid(RWLvl, indx, 1)
            User(indx) = loginData
        Next indx
        Return User
    End Function

    Friend Function adminLock() As Boolean
        OpnSecPar()
        FileGet(2, SecurBuf, 1, True)
        ' A nonzero byte 253 means some session, including this one, already holds the admin lock,
        ' so the call fails without waiting.
        If Asc(Mid(SecurBuf, 253, 1)) > 0 Then
            FileClose()
            Return False
        Else
            Mid(SecurBuf, 253, 1) = Chr(uv.lsn)
            FilePut(2, SecurBuf, 1, True)
            ' Re-reading after the write confirms that no other session overwrote the byte between
            ' the check and the write.
            FileGet(2, SecurBuf, 1, True)    'double check that we are the lock holder
            If Asc(Mid(SecurBuf, 253, 1)) = uv.lsn Then
                AdminHasLock = True
                FileClose()
                Return True
            Else
                FileClose()
                Return False
            End If
        End If
    End Function

    Friend Sub adminRelease()
        OpnSecPar()
        FileGet(2, SecurBuf, 1, True)
        ' Clears the byte whoever holds it.
        Mid(SecurBuf, 253, 1) = vbNullChar
        FilePut(2, SecurBuf, 1, True)
        FileClose()
        AdminHasLock = False
    End Sub

#Region "Data Retrieval"
    Private Sub GetSecur()
        OpnSysPar()
        OpnSecPar()
        Dim Num_Mod_Acc_Bytes As Integer
        Dim Hash As Integer

        '1. Get the System Analyzer file (System;15;0) 
        '   a. Long Number of Passwords (bytes:1-2)
        '   b. Short Number of Bytes in Password List (byte:3)
        '   c. Short Hash Code (byte:4)
        GetSys(14, SysBuf)
        ' System record 14 stores bytes 1-2 as the user count, byte 3 as the module access length
        ' and byte 4 as the hash used to encode the security file.
        NbrPsWd = Routines.Convert_String_to_Integer(Left(SysBuf, 2))
        Num_Mod_Acc_Bytes = Asc(Mid(SysBuf, 3))
        Hash = Asc(Mid(SysBuf, 4))

        '2. Get the initial passwordfile (U015NS000000;2-5).  
        Dim I As Integer = 2
        Initial = ""
        ' Records are 254 characters, so whole records are appended until the two-character keys
        ' are covered, then the excess is cut. Records 2-5 hold 1016 characters, room for 508
        ' users. The Do loop reads at least one record even when the count is 0.
        Do
            FileGet(2, SecurBuf, I, True)
            I = I + 1
            Initial = Initial & SecurBuf
        Loop While Len(Initial) < 2 * NbrPsWd
        Initial = Left(Initial, 2 * NbrPsWd)

        '      b. The program code passwords of Univers users (U015NS000000;6-17)
        I = 6
        PsWd = ""
        ' Records 6-17 give 3048 characters, i.e. 508 six-character passwords.
        Do
            FileGet(2, SecurBuf, I, True)
            I = I + 1
            PsWd = PsWd & SecurBuf
        Loop While Len(PsWd) < 6 * NbrPsWd
        PsWd = Left(PsWd, 6 * NbrPsWd)

        '      c. The Read/Write levels of Univers users (U015NS000000;20-21)
        I = 20
        RWLvl = ""
        ' Records 20-21 give 508 one-character levels.
        Do
            FileGet(2, SecurBuf, I, True)
            I = I + 1
            RWLvl = RWLvl & SecurBuf
        Loop While Len(RWLvl) < NbrPsWd
        RWLvl = Left(RWLvl, NbrPsWd)

        '      d. The Module accesses (U015NS000000;22)
        FileGet(2, SecurBuf, 22, True)
        ModAcc = Left(SecurBuf, Num_Mod_Acc_Bytes)

        '      e. The MinPasswordLen constant (U015NS000000;25;249)
        FileGet(2, SecurBuf, 25, True)
        MinPWLen = Mid(SecurBuf, 249, 1)

        ' Code is a plain XOR stream, so applying it with the stored hash turns the file contents
        ' back into plain text.
        CodeIt(Hash, Initial, PsWd, RWLvl, ModAcc, MinPWLen)

        ' Taken after decoding so PutSecur's merge compares plain text with plain text.
        OldInitial = Initial
        OldPsWd = PsWd
        FileClose()
    End Sub
#End Region

#Region "Change Persisatance"
    Friend Function PutSecur(Optional ByVal PasswordMerge As Boolean = True) As Boolean
        Dim SysNum_Psswrds As String
        Dim SysHash As Integer
        Dim PwdsUpdated As Boolean = False

        OpnSysPar()
        OpnSecPar()
        ' Waits for the write lock before anything is read or written, so two sessions never
        ' interleave their record writes.
        LckSecur()
        If (PasswordMerge) Then
            ' Fetches passwords as they are now in the file, possibly changed by other sessions
            ' since GetSecur.
            Dim mergePsWd As String = GetCurrentPwsds()
            ' One flag per in-memory slot, starting at 255 for every slot.
            Dim CheckFlag As String = StrDup(Len(Initial) \ 2, Chr(255))
            For I = 1 To Len(CheckFlag)
                Dim J As Integer = 1
                Do
                    ' A key matches only at an odd offset, i.e. aligned to a slot; even hits are
                    ' skipped by searching again from the next character. Users absent from the
                    ' snapshot, such as newly added ones, keep their flag.
                    J = InStr(J, OldInitial, Mid(Initial, 2 * I - 1, 2))
                    If J = 0 Then Continue For
                    If J Mod 2 = 1 Then Exit Do
                    J = J + 1
                Loop
                ' Converts an odd character offset to a slot, e.g. offset 5 gives 5\2 + 1 = 3.
                J = (J \ 2) + 1
                ' A password equal to its loaded value was not edited here, so its flag is
                ' cleared.
                If Mid(PsWd, I * 6 - 5, 6) = Mid(OldPsWd, J * 6 - 5, 6) Then Mid(CheckFlag, I, 1) = vbNullChar

            Next I
            For I = 1 To Len(CheckFlag)
                If Mid(CheckFlag, I, 1) <> Chr(255) Then
                    Dim J As Integer = 1
                    Do
                        J = InStr(J, OldInitial, Mid(Initial, 2 * I - 1, 2))
                        If J = 0 Then Continue For
                        If J Mod 2 = 1 Then Exit Do
                        J = J + 1
                    Loop
                    J = (J \ 2) + 1
                    ' For slots not edited locally, the file's current password is taken, so
                    ' another session's change is kept; locally edited passwords win.
                    If Mid(PsWd, I * 6 - 5, 6) <> Mid(mergePsWd, J * 6 - 5, 6) Then Mid(PsWd, I * 6 - 5, 6) = Mid(mergePsWd, J * 6 - 5, 6)
                End If
            Next I
        End If
        ' A fresh hash is chosen on every save, and only copies are encoded so the fields stay
        ' plain text for further use.
        Randomize(Timer)
        Dim Hash As Integer = Int(Rnd() * 256)
        Dim Initial1 As String = Initial
        Dim PsWd1 As String = PsWd
        Dim RWLvl1 As String = RWLvl
        Dim ModAcc1 As String = ModAcc
        Dim MinPWLen1 As String = MinPWLen

        CodeIt(Hash, Initial1, PsWd1, RWLvl1, ModAcc1, MinPWLen1)
GetRan:
        '1. Update the System Analyzer file (System;15;0) 
        '   a. Long Number of Passwords (bytes:1-2)
        '   b. Short Number of Bytes in Password List (byte:3)
        '   c. Short Hash Code (byte:4)
        SysHash = 14
        GetSys(SysHash, SysBuf)
        SysNum_Psswrds = SysBuf
        ' Byte 3, the module access length, keeps its value from the file; only the count and hash
        ' change.
        Mid(SysBuf, 1, 2) = Routines.Convert_Integer_to_String(CShort(NbrPsWd))
        Mid(SysBuf, 4, 1) = Chr(Hash)
        ' PutSys returning True sends control back to re-read record 14 and try again.
        If PutSys(SysHash, SysNum_Psswrds, SysBuf, uv.lsn) Then GoTo GetRan
        '2. File U015NS000000 Memory Addresses
        '      a. The Initialization Codes of Univers users (U015NS000000;2-5)
        For I = 2 To 5
            ' The Mid statement copies at most 254 characters. Bytes past the end of a shorter
            ' remainder keep earlier buffer contents, which are harmless because readers cut the
            ' data at the user count.
            Mid(SecurBuf, 1, 254) = Initial1
            FilePut(2, SecurBuf, I, True)
            ' Drops the part already written so the next record continues the string.
            Initial1 = Mid(Initial1, 255)
        Next I
        '      b. The program code passwords of Univers users (U015NS000000;6-17)
        For I = 6 To 17
            Mid(SecurBuf, 1, 254) = PsWd1
            FilePut(2, SecurBuf, I, True)
            PsWd1 = Mid(PsWd1, 255)
        Next I
        '      c. The Password Audit file (U015NS000000;18-19)
        For I = 18 To 19
            Mid(SecurBuf, 1, 254) = StrDup(254, Chr(255))
            FilePut(2, SecurBuf, I, True)
        Next I
        '      d. The program code read/write levels of Univers users (U015NS000000;20-21)
        For I = 20 To 21
            Mid(SecurBuf, 1, 254) = RWLvl1
            FilePut(2, SecurBuf, I, True)
            RWLvl1 = Mid(RWLvl1, 255)
        Next I
        '      e. The program module access levels (U015NS000000;22)
        Mid(SecurBuf, 1, 254) = ModAcc1
        FilePut(2, SecurBuf, 22, True)
        '      f. The end of file marker (U015NS000000;23)
        Mid(SecurBuf, 1, 254) = StrDup(254, vbNullChar)
        FilePut(2, SecurBuf, 23, True)
        '      g. The necessary Userview special characters (U015NS000000;24)
        Mid(SecurBuf, 1, 254) = StrDup(50, Chr(255)) & StrDup(204, vbNullChar)
        FilePut(2, SecurBuf, 24, True)
        '      h. The Minimum Password Length (U015NS000000;25;249)
        SecurBuf = StrDup(254, vbNullChar)
        Mid(SecurBuf, 249) = MinPWLen1
        FilePut(2, SecurBuf, 25, True)

        Dirty = False
        RelSecur()
        FileClose()
        ' PwdsUpdated is never set, so the function returns False on every path.
        Return PwdsUpdated
    End Function

    ''' <summary>
    ''' Uses channels 1 and 2 as already opened by PutSecur. It decodes with the file's own count
    ''' and hash rather than this instance's, since another session may have saved since loading.
    ''' </summary>
    Private Function GetCurrentPwsds() As String
        '   a. Long Number of Passwords (bytes:1-2)
        '   b. Short Hash Code (byte:4)
        GetSys(14, SysBuf)
        Dim SysNum_Psswrds As Integer = Routines.Convert_String_to_Integer(Left(SysBuf, 2))
        Dim SysHash As Integer = Asc(Mid(SysBuf, 4))

        Dim I As Integer = 6
        Dim withOldRecks As String = ""
        Do
            FileGet(2, SecurBuf, I, True)
            I = I + 1
            withOldRecks = withOldRecks & SecurBuf
        Loop While Len(withOldRecks) < 6 * SysNum_Psswrds
        withOldRecks = Left(withOldRecks, 6 * SysNum_Psswrds)

        Code(withOldRecks, SysHash)
        Return withOldRecks
    End Function
#End Region

    Private Sub LckSecur()
        Do
            FileGet(2, SecurBuf, 1, True)
            ' Byte 254 of record 1 is the write lock; while another session holds it, the loop
            ' polls every 100 ms (1000 \ 10).
            If Asc(Mid(SecurBuf, 254)) > 0 Then System.Threading.Thread.Sleep(1000 \ 10)
            If Asc(Mid(SecurBuf, 254)) = 0 Then
                Mid(SecurBuf, 254, 1) = CStr(Chr(uv.lsn))
                FilePut(2, SecurBuf, 1, True)
                FileGet(2, SecurBuf, 1, True)
                ' The loop exits only when the re-read shows this session's number, so a competing
                ' writer that won the race makes it wait again.
                If Asc(Mid(SecurBuf, 254)) = uv.lsn Then Exit Do
            End If
        Loop
    End Sub

    Private Sub RelSecur()
        FileGet(2, SecurBuf, 1, True)
        ' Clears the lock unconditionally; it is called only after LckSecur succeeded in PutSecur.
        Mid(SecurBuf, 254, 1) = vbNullChar
        FilePut(2, SecurBuf, 1, True)
    End Sub

    ''' <summary>
    ''' XORs from the second character on, with the key growing by the position each step (hash 5:
    ''' character 2 ^ 5, then key 7, character 3 ^ 7, then key 10). It then stores the hash itself
    ''' in character 1.
    ''' </summary>
    Private Sub Scramble(ByRef Buf As String, ByVal Hash As Integer)
        Dim J As Integer = Hash

        Dim I As Integer = 2
        While I <= Len(Buf)
            Mid(Buf, I, 1) = Chr(Asc(Mid(Buf, I, 1)) Xor J)
            J = J + I
            J = J Mod 256
            I = I + 1
        End While
        Mid(Buf, 1, 1) = Chr(Hash)
    End Sub

    ''' <summary>
    ''' Each field restarts the key stream at Hash, so a field can be decoded on its own, as
    ''' GetCurrentPwsds does for passwords.
    ''' </summary>
    Private Sub CodeIt(ByVal Hash As Integer, ByRef Initial As String, ByRef PsWd As String, ByRef RWLvl As String, ByRef ModAcc As String, ByRef MinPWLen As String)
        Code(Initial, Hash)
        Code(PsWd, Hash)
        Code(RWLvl, Hash)
        Code(ModAcc, Hash)
        Code(MinPWLen, Hash)
    End Sub

    Private Sub Code(ByRef C As String, ByVal Hash As Integer)
        Dim J As Integer = Hash

        Dim I As Integer = 1
        While I <= Len(C)
            Mid(C, I, 1) = Chr(Asc(Mid(C, I, 1)) Xor J)
            ' Key sequence for hash 10: character 1 ^ 10, then key 13, character 2 ^ 13, then key
            ' 19, character 3 ^ 19. Running it twice with the same hash restores the input.
            J = I * 3 + J
            J = J Mod 256
            I = I + 1
        End While
    End Sub

    Public Shared Function validateInitialis(ByVal Initials As String) As Boolean
        Dim k As Integer = 0
        For Y = 1 To Len(Initials)
            If (InStr(ValidChars, Mid(Initials, Y, 1)) = 0) Then
                Return False
            Else
                k = k + 1
            End If
        Next Y
        ' Accepts exactly three characters, all from ValidChars; an empty string gives k = 0 and
        ' fails.
        If (k = 3) Then Return True Else Return False
    End Function

    Private Function compressInitials(ByVal Initials As String) As Int16
        Dim c1, c2, c3 As Int16
        Dim total As Int16

        c1 = InStr(ValidChars, Mid(Initials, 1, 1))
        c2 = InStr(ValidChars, Mid(Initials, 2, 1))
        c3 = InStr(ValidChars, Mid(Initials, 3, 1))
        ' Packs three five-bit positions, e.g. "ABC" gives 6*1024 + 7*32 + 8 = 6376; the maximum
        ' 31,31,31 gives 32767, still within Int16. A character not in ValidChars contributes 0.
        total = (c1 * 1024) + (c2 * 32) + c3

        Return total
    End Function

    Private Function decompressInitials(ByVal Initials As String, ByVal p As Integer) As String
        ' Reads slot p's key from the Initial field.
        Dim k As Int16 = Routines.Convert_String_to_Integer(Mid(Initial, (p * 2) - 1, 2))
        Dim c1, c2, c3 As Double
        Dim s As String
        ' Unpacks the five-bit groups: 6376 gives c1 = 6, c2 = 199 - 192 = 7 and c3 = 6376 mod 32
        ' = 8, so "ABC" again.
        c1 = Int(k / 1024)
        c2 = Int(k / 32) - Int(k / 1024) * 32
        c3 = k Mod 32
        ' A null key, left by deleteUser or Initialize, has c1 = 0 and shows as three spaces.
        If (c1 = 0) Then
            s = Space(3)    'deleted user
        Else
            s = Mid$(ValidChars, c1, 1) & Mid$(ValidChars, c2, 1) & Mid$(ValidChars, c3, 1)
        End If
        Return s
    End Function

    Friend Function findPosition(ByVal user As String) As Integer
        Dim i As Integer = 1
        Dim key As Int16 = compressInitials(user)
        ' Initials with no valid characters compress to 0 and are never looked up.
        If key = 0 Then
            Return 0
        Else
            Do
                i = InStr(i, Initial, Routines.Convert_Integer_to_String(key))
                If i = 0 Then
                    Return 0
                ElseIf i Mod 2 = 1 Then
                    Exit Do
                Else
                    i += 1
                End If
            Loop While (True)
            ' Converts the odd character offset to a slot, e.g. 7 gives 4.
            i = (i + 1) \ 2
            Return i
        End If
    End Function

    Public Function changePassword(ByVal user As String, ByVal newpasswd As String) As Boolean
        Dim i As Integer = findPosition(user)
        If (i = 0) Then
            Return False
        ElseIf Len(newpasswd) > 0 Then
            ' Saved at once with PutSecur(False), which writes every field, not only this
            ' password.
            Mid(PsWd, (i * 6) - 5, 6) = newpasswd
            PutSecur(False)

            Return True
        Else
            Return False
        End If
    End Function

    Public Function addUser(ByVal user As String, ByVal paswd As String, ByVal seclvl As String) As Boolean
        ' 508 is the capacity of the fixed records: four records of 254 hold 508 two-character
        ' keys.
        If NbrPsWd = 508 Then
            Return False
        Else
            Dim key As Int16 = compressInitials(user)
            ' The new user takes slot NbrPsWd + 1. Slot arithmetic assumes paswd is six characters
            ' and seclvl one. Nothing is written until PutSecur.
            Initial &= Routines.Convert_Integer_to_String(key)
            PsWd &= paswd
            RWLvl &= seclvl
            NbrPsWd += 1
            Dirty = True
            Return True
        End If
    End Function

    Public Function updateUser(ByVal user As String, ByVal paswd As String, ByVal seclvl As String) As Boolean
        Dim i As Integer = findPosition(user)
        If (i = 0) Then
            Return False
        Else
            Mid(PsWd, (i * 6) - 5, 6) = paswd
            Mid(RWLvl, i, 1) = seclvl
            Dirty = True
            Return True
        End If
    End Function

    Public Function deleteUser(ByVal user As String) As Boolean
        Dim i As Integer = findPosition(user)

        If (i = 0) Then
            Return False
        Else
            ' Slots 1-9, created by Initialize, are blanked with nulls so they keep their
            ' positions. Later slots are cut out, shifting every following user down one slot and
            ' reducing the count.
            If (i > 9) Then
                Me.Initial = Left(Me.Initial, (i * 2) - 2) & Mid(Me.Initial, (i * 2) + 1)
                Me.PsWd = Left(Me.PsWd, (i * 6) - 6) & Mid(Me.PsWd, (i * 6) + 1)
                Me.RWLvl = Left(Me.RWLvl, i - 1) & Mid(Me.RWLvl, i + 1)
                Me.NbrPsWd -= 1
            Else
                Me.Initial = Left(Me.Initial, (i * 2) - 2) & New String(vbNullChar, 2) & Mid(Me.Initial, (i * 2) + 1)
                Me.PsWd = Left(Me.PsWd, (i * 6) - 6) & New String(vbNullChar, 6) & Mid(Me.PsWd, (i * 6) + 1)
                Me.RWLvl = Left(Me.RWLvl, i - 1) & New String(vbNullChar, 1) & Mid(Me.RWLvl, i + 1)
            End If
            Dirty = True
            Return True
        End If
    End Function

#Region "File Open,Get,Put and Close"
    Private Sub OpnSysPar()
        ' Channel 1 with 4-character records, matching the four-character SysBuf; FileGet reads as
        ' many characters as the buffer holds.
        FileOpen(1, uv.SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
        SysBuf = Space(4)
    End Sub

    Private Sub OpnSecPar()
        ' Channel 2 with 254-character records; every record number used by the class refers to
        ' this layout.
        FileOpen(2, uv.z_data_path & "U015NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 254)

        SecurBuf = Space(254)
    End Sub
#End Region
End Class
