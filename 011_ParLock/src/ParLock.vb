Option Strict Off
Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Imports Ixrolia.Univers
Imports Ixrolia.Univers.Routines

Module ParLock
'Declare BTRIEVE variables

    Dim ErrCode As Integer = 0 'Btrieve response
    Dim UniversDB As Btrv
    Dim DebugMode, PPNItem, SetNbr, MaxKeyNum As Integer
    Dim SecErr, TotTyp, FactorPosition, ParcelKeyNum, CardNum, BRecLen, BStat, BOper, BKeyNbr, ParcelKeyLen As Integer
    Dim Msg, Secur, KeyItm, KeyLen, KeyAtr, TMP, BKey, RecBuf, DBuf As String
    Dim ErrKey, NDX1Buf, NDX2Buf, ParcelKeyValue As String
    Dim BFilNam As String
    Dim uv As New Ixrolia.Univers.Routines
    Sub Main()
        Try 'Set up error trapping
            Dim CardDim() As String
            Dim NDX1Num As Integer
            Dim FactorValue As String
            Dim NDX2Len As Integer
            Dim LIniFil As String

            uv.Get_Common_Block_File() 'Get common block data
            uv.Issu = "7.60.66.0" 'Define the program's issu
            uv.z_mod = -9 'This is to inform the error returned that it was in this module

            ' The message field is cleared after the key is read so that it can carry the result
            ' back.
            ParcelKeyValue = uv.z_IOMsg 'this is the common block msg field (returns parcel/ppn)
            uv.z_IOMsg = ""
            ErrKey = ParcelKeyValue

5:
            If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100)
            If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1113)
            uv.ModuleRevision(8, uv.Issu) 'This checks this module against the parms in the header module (for good measure)
            ReDim CardDim(50) 'set break and universdim variables for given card dimensions
            Secur = uv.z_ver + uv.z_user + "  Univers " 'access the security variables for univers functions
            SetNbr = 1 'access Crd key 1 and attribute
10:
            LIniFil = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(LIniFil, "CARD_1", "PPN")
            If TMP = Nothing Then
                PPNItem = 1 'read system.ini to find the location of the PPN field in base card
            Else
                PPNItem = Val(TMP)
            End If
35:
            ' A UNIVERS.INI in the working directory takes precedence over the one in the program
            ' folder.
            If File.Exists("UNIVERS.INI") Then 'determine if the debug mode is on
                TMP = uv.GetIniFileParm("UNIVERS.INI", "DEBUG", "PARUNLCK")
            Else
                TMP = uv.GetIniFileParm(uv.z_exe_path & "UNIVERS.INI", "DEBUG", "PARUNLCK")
            End If
            If UCase(TMP) = "YES" Then
                DebugMode = -1
            Else
                DebugMode = 0
            End If
40:
            If My.Application.CommandLineArgs.Count() < 1 Then Err.Raise(vbObjectError + 1101)
            ParcelKeyNum = Val(My.Application.CommandLineArgs.Item(0)) 'get switch (specified index of a parcel or ppn record)
            DebugOut(DebugMode, "----- Locking parcel (" + ParcelKeyValue + ") using key #" + LTrim(Str(ParcelKeyNum)))
42:
            uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CardDim, SecErr) 'get key item, key len, and key atr fields
            ' Appending Chr(0) makes InStr always find a terminator, so MaxKeyNum is the count of
            ' key items before the first null; for "ABC" plus nulls it is 3.
            MaxKeyNum = InStr(KeyItm + Chr(0), Chr(0)) - 1
            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then Err.Raise(vbObjectError + 1109)
            ' Bit 0 of the key's attribute byte marks a non-unique key, which is rejected because
            ' the read below must land on one record.
            If Asc(Mid(KeyAtr, ParcelKeyNum, 1)) And 1 Then Err.Raise(vbObjectError + 1108) 'bit 0 = 1 in key attributes
44:
            FileOpen(1, uv.z_data_path + "U011NS" + uv.z_ver + uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
            Dim LNmbrLen As String
            LNmbrLen = Space(4)
            Dim LNmbrPos As Integer
            LNmbrPos = 16
            FileGet(1, LNmbrLen, LNmbrPos, True) 'Get the length in bytes of each record's number
            ' The 4-byte file is opened with 4-byte records, so this reads record 16, and only its
            ' first byte counts; a byte value of 20 gives 33-byte index records.
            NDX2Len = Asc(Left(LNmbrLen, 1)) + 13 'length in bytes of each record's number
            FileClose(1)
46:
            FileOpen(3, uv.z_data_path + "U020NA" + uv.z_ver + uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
48:
            FileOpen(4, uv.z_data_path + "U020NF" + uv.z_ver + uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, NDX2Len)
            NDX2Buf = Space(NDX2Len)
50:
            CardNum = 1 'Base card number
            BRecLen = Convert_String_to_Integer(Left(CardDim(CardNum), 2)) 'Set Btrieve input variables
            If ParcelKeyNum = 1 Then
                ' Key 1 takes the caller's value as a number and turns it into the PPN key string.
                ParcelKeyValue = GetPPNStr(Val(ParcelKeyValue))
            Else
                ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1)) 'determine fill length from Maint Revlog
                ' Shorter values are padded with nulls to the key's length, and longer ones are
                ' passed as they stand.
                If ParcelKeyLen > Len(ParcelKeyValue) Then ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), Chr(0)) 'Add nulls
            End If
60:
            DebugOut(DebugMode, "Open and read base card")
            ReadBRecord() 'Call subroutine to open the database

            ' NDX1 records are 2 bytes long, so PPNItem 1 reads record 65.
            FileGet(3, NDX1Buf, PPNItem + 64, True) 'position the file pointer
            NDX1Num = Convert_String_to_Integer(NDX1Buf) 'read the index # of the Btrieve record #
            FileGet(4, NDX2Buf, NDX1Num, True) 'position the file pointer in the index file 2
            ' The third byte of the index record must be 0, or the PPN field is treated as an
            ' unexpected data type.
            If Asc(Mid(NDX2Buf, 3, 1)) <> 0 Then Err.Raise(vbObjectError + 1110)
            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2)) 'pull data position from file 2
            FactorValue = Mid(RecBuf, FactorPosition, 3) 'pull 3 bytes of PPN from RecBuf
            ' Three null bytes mean the base record carries no PPN, so there is nothing to lock.
            If FactorValue = StrDup(3, Chr(0)) Then Err.Raise(vbObjectError + 1112)
            ' Str puts a leading space before a positive number, and Mid from position 2 drops it.
            ErrKey = Mid(Str(GetPPNbr(FactorValue)), 2) 'Build printable PPN
            DebugOut(DebugMode, "PPN = " & ErrKey)
            DebugOut(DebugMode, "Apply lock to PPNLOCK.DAT file")
            ' PPNLock is called again for as long as it returns -1, with no limit on retries.
            Do
70:
                uv.PPNLock(FactorValue, ErrCode)
            Loop Until ErrCode <> -1

            DebugOut(DebugMode, "Close base card")
            CloseDatabase()

            ' 0 means the lock was taken and 1 means another holder has it; any other code raises
            ' 1111.
            If ErrCode = 0 Then
                uv.z_IOMsg = "LOCKED"
            ElseIf ErrCode = 1 Then
                uv.z_IOMsg = "UNAVAILABLE"
            Else
                Err.Raise(vbObjectError + 1111)
            End If
            DebugOut(DebugMode, "Lock status = " + uv.z_IOMsg)
80:
            FileClose() 'Close the datafiles
            DebugOut(DebugMode, "----- Exiting PARLOCK module")
            uv.Put_Common_Block_File() 'This routine bypasses common block data (returns to formlib)
        Catch ex As Exception
65000:
            'List of Errors that can occur that are program specific
            Select Case Err.Number - vbObjectError
                Case 1100
                    Msg = "Univers not initialized"
                Case 1101
                    Msg = "No key specified"
                Case 1102
                    Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1108
                    Msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case 1109
                    Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case 1110
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN"
                Case 1111
                    Msg = "Error encountered in PPNLock module"
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1112
                    Msg = "Null PPN encountered"
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1113
                    Msg = "Wrong UNIVERS version for this module"
                Case Else
                    Msg = "Exception number " & Err.Number & " in ParLock.exe section " & Erl() & " " & ex.Message
                    My.Application.Log.WriteException(ex, TraceEventType.Error, ("ParLock (section " & Erl() & ")"))
                    Msg = Msg & " Key(" & ErrKey & ")"
            End Select
            My.Application.Log.WriteEntry("ParLock: " & Msg)
            DebugOut(DebugMode, "ERROR: " & Msg)
            uv.z_IOMsg = Msg 'populate the MSG to the screen
            ' The common block is written on the error path too, so the caller still gets the
            ' message.
            uv.Put_Common_Block_File()
        End Try
    End Sub
    Sub ReadBRecord() 'Open and read the base record
        ' Str(101) is " 101", so card 1 opens U020NB01.MKD, and the name is null-terminated for
        ' Btrieve.
        BFilNam = uv.z_data_path + "U020NB" + Right(Str(100 + CardNum), 2) + ".MKD" + Chr(0)
        DBuf = StrDup(BRecLen, Chr(0))
        ' Opening is retried while the status is 85, and any other nonzero status raises 1102.
        Do
            BOper = 0
            BStat = 0
            BKey = BFilNam
            BKeyNbr = 0
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop Until BStat <> 85
        If BStat Then Err.Raise(vbObjectError + 1102)
        BOper = 105 'Read using key
        BKey = ParcelKeyValue
        ' Btrieve key numbers count from 0, while the command-line key counts from 1.
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
        RecBuf = DBuf ' load input record
    End Sub

    Sub CloseDatabase() 'Close the base card
        BOper = 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub
    Sub DebugOut(ByVal DebugMode As Integer, ByVal Msg As String)
        Dim Pathway As String
        Dim MsgSource As String
        Dim MsgMask As String
        MsgSource = "PARLOCK"
        If DebugMode = 0 Then
            Exit Sub
        End If
        Dim TheOutput As DateTime = Now()
        Pathway = "DEBUG.TXT"
        MsgMask = LSet(MsgSource, 10) & Format(TheOutput, "d") & "  " & Format(TheOutput, "t") & "  " & Msg
        'This is how we set the MASK
        Dim wrt As New StreamWriter(Pathway, True)
        wrt.WriteLine(MsgMask)
        wrt.Close()
    End Sub
End Module
