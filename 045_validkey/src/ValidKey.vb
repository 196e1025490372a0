Imports Ixrolia.Univers
Module ValidKey
'   Procedure to check for validity of any 3 item key,
'   Called from any VB exe, DLL, or other VB code
'   MUST BE CALLED AS EXECUTABLE for error trapping and whole line crash avoidance
'   Use a return value to get the MAX SUB CARD for treasurer system (or any NDX2 with appropriate routines in bas) verses just a yes or no in other sub routine
    Dim uv As New Routines
    Dim TMP, Secur As String, SetNbr As Integer
    Dim BRecLen, BStat, BOper As Integer, BKey As String, BKeyNbr As Integer
    Dim KeyItm, KeyLen, KeyAtr As String, TotTyp, SecErr As Integer
    Dim Msg, ParcelKeyValue As String, ParcelKeyLen, ParcelKeyNum, MaxKeyNum, MaxSubCard, MaxSubCardItem, FacRecLen, FactorPosition, CardNum As Integer
    Dim RecBuf, NDX1Buf, NDX2Buf As String, UniqueKey As Boolean
    Public Sub Main()
        Try
            uv.Get_Common_Block_File()
            uv.Issu = "7.6.66.0"
            uv.z_mod = -2
            ' The key value comes from the exchange file, while the key number comes from the
            ' command line. The message is cleared so stale text is never returned.
            ParcelKeyValue = uv.z_IOMsg   'command line parameters, should be a single number then a single value
            uv.z_IOMsg = ""
5:
            If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100)
            If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1110)
            uv.ModuleRevision(52, uv.Issu)
            Dim Sct(50) As String   'entire line buffer
            Secur = uv.z_ver & uv.z_user & "  Univers "
            SetNbr = 1
20:
            TMP = uv.GetIniFileParm(uv.z_exe_path & "SYSTEM.INI", "CARD_1", "MAX_SUB_CARD")
            If TMP = Nothing Then Err.Raise(vbObjectError + 1106)
            MaxSubCardItem = Val(TMP)
40:
            If My.Application.CommandLineArgs.Count < 1 Then Err.Raise(vbObjectError + 1101)
            ParcelKeyNum = Val(My.Application.CommandLineArgs(0))
            If ParcelKeyValue = "" Then Err.Raise(vbObjectError + 1105)  'underlying MKD method was using parcel defaults or something
            uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, Sct, SecErr)
            ' This counts the characters in KeyItm before the first null, so "ABC" followed by
            ' nulls allows key numbers 1 to 3. With no null, the whole length counts.
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1
            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then Err.Raise(vbObjectError + 1109)
            ' Bit 1 of the key attribute marks a duplicate key. Those return -1 without reading
            ' the sub-card field.
            If Asc(Mid(KeyAtr, ParcelKeyNum, 1)) And 1 Then UniqueKey = False Else UniqueKey = True    'Duplicate attribute meaning only 1 item, unique key meaning no item - item MAX SUB CARD
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)
            Dim U11Buf As String, recpos As Integer
            'Open U011NS as either MULTIUSER.TPS or CFILE.TPS as referenced in old Treasurer System code, but it is an NDX2 record so both the
            'length difference is taken into account generic code for all data bases.
            U11Buf = Space(4)
            recpos = 16    'NDX2 record length in MKS file will be at position 16
            FileGet(1, U11Buf, recpos, True)
            ' The first byte of the four read at byte 16 holds the record length less 13. For
            ' example, a byte value of 50 gives FacRecLen 63, and file 4 is opened with records of
            ' that length.
            FacRecLen = Asc(Left(U11Buf, 1)) + 1 + 12  'length after a+13, length in facrec field
            FileClose(1)
            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, FacRecLen)
            NDX2Buf = Space(FacRecLen)
50:
'Get MAX SUB CARD - from MAX SUB CARD item for the ITM keys (hardwire card 1 for now, until more complex requirements need handled)
            CardNum = 1
            BRecLen = Routines.Convert_String_to_Integer(Left(Sct(CardNum), 2))
'Get key value and length for ITM number
            If ParcelKeyNum = 1 Then
                ParcelKeyValue = Routines.GetPPNStr(Val(ParcelKeyValue))    'Enter here with any format, usually no dashes but left padded with asc 0 prior to call
                If ParcelKeyValue = StrDup(3, vbNullChar) Then Err.Raise(vbObjectError + 1105) 'other code checks for this, just in case GetPPNStr returns no padding
            Else
                ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                If ParcelKeyLen > Len(ParcelKeyValue) Then
                    ' Short values are padded with nulls to the key length. Longer values are
                    ' passed through uncut.
                    ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                End If
            End If
60:
            ReadBRecord(CardNum, BRecLen, ParcelKeyNum, ParcelKeyValue, RecBuf, BOper, BStat)
65:
            ' Status 4 (key not found) is a normal outcome and is reported as "0". Any other
            ' nonzero status is an error.
            If BStat <> 0 And BStat <> 4 Then Err.Raise(vbObjectError + 1102)
70:
            If BStat = 0 And UniqueKey Then 'found the record, see if key to sub cards is item or not
                Dim I As Integer
                ' The 2-byte entry at record 64 + MaxSubCardItem gives the record number of this
                ' item's field description in file 4.
                FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)   'position NDX2 record at field's item key
                I = Routines.Convert_String_to_Integer(NDX1Buf)  'this item's ndx2 record position
                FileGet(4, NDX2Buf, I, True)   'get fields ndx2 record
                FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))  'position of value to pluck from parcel record
                Select Case Asc(Mid(NDX2Buf, 3, 1)) 'the type of this number 2 integer, 7 character, others not allowed
                    Case 2
                        MaxSubCard = Routines.Convert_String_to_Integer(Mid(RecBuf, FactorPosition, 2))
                    Case 7
                        MaxSubCard = Asc(Mid(RecBuf, FactorPosition, 1))
                    Case Else
                        Err.Raise(vbObjectError + 1103)
                End Select
                ' A sub-card count of 0 is rejected and reported with the key number and value.
                If MaxSubCard = 0 Then Err.Raise(vbObjectError + 1104)   'needs to be positive integer
            End If
            ' With no arguments, FileClose closes every file opened with FileOpen here.
            FileClose()
80:
            If BStat = 0 Then
                If UniqueKey Then
                    ' Mid drops the leading space Str puts before a non-negative number, so 12
                    ' becomes "12".
                    uv.z_IOMsg = Mid(Str(MaxSubCard), 2)
                Else
                    uv.z_IOMsg = "-1"   'treat a duplicate key as a found item, don't have to read from field to determine max sub card
                End If
            Else
                uv.z_IOMsg = "0"
            End If
            uv.Put_Common_Block_File()
        Catch ex As Exception
65000:
            Select Case Err.Number
                Case vbObjectError + 1100
                    Msg = "Univers not initialized"
                Case vbObjectError + 1101
                    Msg = "No key specified"
                Case vbObjectError + 1102
                    Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                Case vbObjectError + 1103
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case vbObjectError + 1104
                    Dim KeyText As String
                    If ParcelKeyNum = 1 Then KeyText = Mid(Str(Routines.GetPPNbr(ParcelKeyValue)), 2) Else KeyText = Left(ParcelKeyValue, InStr(ParcelKeyValue & vbNullChar, vbNullChar) - 1)
                    Msg = "Series card 0 invalid, key #" & Mid(Str(ParcelKeyNum), 2) & ", value = " & KeyText
                Case vbObjectError + 1105
                    Msg = "No key value specified"
                Case vbObjectError + 1106
                    Msg = "MAX SUB CARD item number not found in system initialization file"
                Case vbObjectError + 1109
                    Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case vbObjectError + 1110
                    Msg = "Wrong UNIVERS version for this module"
                Case Else   'system errors
                    ' Erl() gives the last numbered label reached, so the section shows how far
                    ' Main got.
                    Msg &= "Exception number " & Err.Number & " in ValidKey.exe section " & Erl() & " " & ex.Message
                    My.Application.Log.WriteException(ex, TraceEventType.Error, "ValidKey (section " & Erl() & ")")
            End Select
            My.Application.Log.WriteEntry("ValidKey: " & Msg)
            uv.z_IOMsg = Msg
            ' Errors go back through the same exchange file as text. The caller tells them apart
            ' from numeric results.
            uv.Put_Common_Block_File()
        End Try
    End Sub
    Public Sub ReadBRecord(ByVal CardNum As Integer, ByVal BRecLen As Integer, ByVal ParcelKeyNum As Integer, ByVal ParcelKeyValue As String, _
                           ByRef RecBuf As String, ByRef BOper As Integer, ByRef BStat As Integer)
        ' Str(100 + CardNum) gives " 101" for card 1, and Right keeps "01". This holds for cards 0
        ' to 99. Btrieve expects a null-terminated name.
        Dim BFileName As String = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" & vbNullChar
        Dim tmpRecBuf As String = StrDup(BRecLen, vbNullChar)
        Dim VstBKey As Btrv
        Do
            BOper = 0
            BStat = 0
            BKey = BFileName
            BKeyNbr = 0
            VstBKey = New Btrv(BFileName)  'open with default 4096 buffer, record buffer for getEq must be longer than file create/alter set buffer length
            BStat = VstBKey.Bstat
        Loop Until BStat <> 85
        If BStat Then Exit Sub
        BOper = 105
        BKey = ParcelKeyValue
        ' Btrieve key numbers start at zero, while ParcelKeyNum starts at 1.
        BKeyNbr = ParcelKeyNum - 1
        BStat = VstBKey.BtrvCall(BOper, tmpRecBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then
            VstBKey.Close()
            Exit Sub
        End If
        RecBuf = tmpRecBuf
        BStat = VstBKey.Close
        If BStat Then Exit Sub
    End Sub
End Module
