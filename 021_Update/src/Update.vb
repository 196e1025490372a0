Imports System.IO
Imports Ixrolia.Univers
Imports Ixrolia.Univers.Routines

Module Update

    Dim uv As New Ixrolia.Univers.Routines
    Dim ErrCode As Integer = 0
    Dim UniversDB As Btrv
    Dim I As Integer, TMP As String
    Dim DebugMode As Integer
    Dim ErrKey As String
    Dim PPNItem As Integer
    Dim PPNum As Integer
    Dim LCI As String = ""
    Dim LCIItem As Integer
    Dim LastUpdateItem As Integer
    Dim AuditFlag As Boolean
    Dim SeqNoItem As Integer
    Dim Initial As String
    Dim CardFile As String, SeriesCardNum As Integer, EffectiveSeriesCardNum As Integer
    Dim TMPNEW As String
    Dim Secur As String, CrdTyp(50) As String
    Dim SetNbr As Integer, KeyItm As String, KeyLen As String, KeyAtr As String, TotTyp As Integer
    Dim Msg As String, SecErr As Integer
    Dim ParcelKeyValue As String, ParcelKeyLen As Integer, ParcelKeyNum As Integer
    Dim PPN As String = ""
    Dim MaxSubCard As Integer
    Dim MaxSubCardItem As Integer
    Dim MaxKeyNum As Integer
    Dim PPN2Item(50)
    Dim SeriesCardItem(50)
    Dim MaxFactors As Integer
    Dim FacRecLen As Integer
    Dim FactorSize As Integer
    Dim FactorType As Integer
    Dim FactorPosition As Integer
    Dim FactorData As String
    Dim NDX1Buf As String
    Dim NDX2Buf As String
    Dim CardNum As Integer
    Dim BFilNam As String
    Dim BRecLen As Integer
    Dim BStat As Integer
    Dim BOper As Integer
    Dim BKey As String
    Dim BKeyNbr As Integer
    Dim RecBuf As String
    Dim DBuf As String

    Sub Main()

        Try

            'Initialize universal variables and arrays
            uv.Get_Common_Block_File()

            uv.Issu = "7.60.66.0"

            uv.z_mod = -4

            ' The key value arrives in z_IOMsg. Clearing it means the caller later sees only an
            ' error message or "UNLOCKED" there.
            ParcelKeyValue = uv.z_IOMsg
            uv.z_IOMsg = ""

            'Set for any error handling
            ErrKey = ParcelKeyValue

5:
            'Check for initialized
            If uv.z_1 = 0 Then
                Err.Raise(vbObjectError + 1100)
            End If

            'Check for right version
            If uv.z_1 = -2 Then
                Err.Raise(vbObjectError + 1119)
            End If

            'Check module revision
            uv.ModuleRevision(10, uv.Issu)

            'This is a new interactive key
            uv.ActivityUpdate()

            Secur = uv.z_ver & uv.z_user & "  Univers "

            'The function of this program is to save data factors
            'that were read from INI files to the various parcel database cards
            'The INI files contain information that tells this program about
            'changes to the data in that particular ini file.

            'Set the set # for network use
            SetNbr = 1

10:
            'Get the parcel number ppn item number from the sysini file
            Dim SysIni As String = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(SysIni, "CARD_1", "PPN")
            If TMP = vbNullString Then
                PPNItem = 1          'This is the network standard setting
            Else
                PPNItem = Val(TMP)
            End If

20:
            'Get item number that defines number of series cards from the sysini file
            TMP = uv.GetIniFileParm(SysIni, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1106)
            Else
                MaxSubCardItem = Val(TMP)
            End If

30:
            'Get the land computation indicator item number from the sysini file
            TMP = uv.GetIniFileParm(SysIni, "CARD_1", "LCI")
            If (TMP = vbNullString) Then
                Err.Raise(vbObjectError + 1107)
            Else
                LCIItem = Val(TMP)
            End If

32:
            'Get the last update computation indicator item number from the sysini file
            TMP = uv.GetIniFileParm(SysIni, "CARD_1", "LAST_UPDATE")
            If (TMP = vbNullString) Then
                Err.Raise(vbObjectError + 1112)
            Else
                LastUpdateItem = Val(TMP)
            End If

34:
            TMP = uv.GetIniFileParm(SysIni, "SYSTEM", "DM_AUDIT")
            AuditFlag = False
            If TMP = vbNullString Then
                'No audit required by default
            Else
                ' Only the first letter is tested, so "Y", "yes" and "Yes" all switch auditing on.
                If UCase(Left(TMP, 1)) = "Y" Then
                    AuditFlag = True
                    'Delete the audit file if requested
                    If Len(Dir("DMAUDIT" & uv.NetStation)) Then
                        Kill("DMAUDIT" & uv.NetStation)
                    End If
                End If
            End If

36:
            'Get the debug mode from the ini file (YES/NO)
            TMP = uv.GetIniFileParm(SysIni, "DEBUG", "UPDATE")
            ' Only "YES" in any case turns on debug output. Anything else, including "Y", leaves
            ' it off.
            If UCase(TMP) = "YES" Then DebugMode = True Else DebugMode = False

            DebugOut(DebugMode, "----- Saving parcel (" & ErrKey & ")")

40:
            If My.Application.CommandLineArgs.Count < 1 Then   ' Get the command line arguments. there must be at least one
                Err.Raise(vbObjectError + 1101)
            End If
            ParcelKeyNum = Val(My.Application.CommandLineArgs(0))
            SeriesCardNum = 1

            Dim UnlockFlg As Integer = False
            Dim SkipFlg As Integer = False
            ' UNLOCK and SKIP are looked for only when there are at least two arguments. The
            ' second argument sets the series only when it is numeric and nonzero.
            If My.Application.CommandLineArgs.Count >= 2 Then
                If Val(My.Application.CommandLineArgs(1)) <> 0 Then
                    SeriesCardNum = Val(My.Application.CommandLineArgs(1))
                End If
                For Each argument In My.Application.CommandLineArgs
                    If UCase(argument) = "UNLOCK" Then
                        UnlockFlg = True
                    End If
                    If UCase(argument) = "SKIP" Then
                        SkipFlg = True
                    End If
                Next
            End If

41:
            'Get the valid card numbers from the secur file
            uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)

42:
            For I = 1 To TotTyp
                ' Mid(Str(I), 2) drops the leading sign space that Str adds, so 5 becomes "5" and
                ' the section is CARD_5.
                TMP = uv.GetIniFileParm(SysIni, "CARD_" & Mid(Str(I), 2), "PPN_2")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1115)
                Else
                    PPN2Item(I) = Val(TMP)
                End If
            Next

43:
            ' Card 1 has no SERIES_CARD item. ExtractData only looks for one on cards after 1.
            SeriesCardItem(1) = 0
            For I = 2 To TotTyp
                TMP = uv.GetIniFileParm(SysIni, "CARD_" & Mid(Str(I), 2), "SERIES_CARD")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1116)
                Else
                    SeriesCardItem(I) = Val(TMP)
                End If
            Next

            TMP = uv.GetIniFileParm(SysIni, "CARD_2", "SEQUENCE_NUMBER")
            If TMP = vbNullString Then
                SeqNoItem = 0          'SEQUENCE_NUMBER item may or may not exist
            Else
                SeqNoItem = Val(TMP)
            End If
            ' MaxKeyNum is the count of characters before the first Chr(0). Appending Chr(0)
            ' guarantees InStr finds one, so a string with no NUL gives Len(KeyItm).
            MaxKeyNum = InStr(KeyItm & Chr(0), Chr(0)) - 1       'Calculate max key used

            'Make sure that FT_PARCELNUM is not being saved
            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then
                Err.Raise(vbObjectError + 1109)
            End If
            ' A key whose attribute byte has bit 0 set is rejected with 1108.
            If Asc(Mid(KeyAtr, ParcelKeyNum, 1)) And 1 Then
                Err.Raise(vbObjectError + 1108)
            End If

44:
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)

            'Get the parameter block for U020NF
            NDX2Buf = Space(4)
            FileGet(1, NDX2Buf, 16, True) 'Get the sub file offset
            ' The factor record length is the first byte plus 13, so a byte value of 3 gives
            ' 16-byte records.
            FacRecLen = Asc(Left(NDX2Buf, 1)) + 13  'Get the length of the U020NF factor record
            'Get the CARD audit initials
            If AuditFlag Then
                ' The initials sit in 4-byte record z_lsn * 50 + 54 of U011NS, so z_lsn 2 reads
                ' record 154. Only the first three bytes are kept.
                FileGet(1, NDX2Buf, uv.z_lsn * 50 + 54, True)
                Initial = Left(NDX2Buf, 3)
                ' Three NULs mean no initials were recorded.
                If Initial = StrDup(3, Chr(0)) Then Initial = ""
            End If
            FileClose(1)

46:
            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
48:
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, FacRecLen)
            NDX2Buf = Space(FacRecLen)

50:
            'Loop thru each type of card. First process the parcel information to allow for card segregation based on the LCI
            For I As Integer = 1 To TotTyp
                Dim ProcessCardFactors As Boolean = True
                CardNum = I

                ' LCI starts empty, so cards 3 to 6 are skipped unless card 1 has set it to R or
                ' C.
                If CardNum = 3 Or CardNum = 4 Then
                    If LCI <> "R" Then
                        ProcessCardFactors = False 'Only process residential cards 3 and 4 for LCI == R
                    End If
                End If

                If CardNum = 5 Or CardNum = 6 Then
                    If LCI <> "C" Then
                        ProcessCardFactors = False 'Only process commercial cards 5 and 6 for LCI == C
                    End If
                End If

                ' Check for series cards. First ensure that the series card exists as processed so far
                ' In skip mode the series cards may not have been processed yet.
                If SkipFlg Then
                    ' In skip mode a card after 1 is processed only if its CARDnn file exists.
                    ' Outside skip mode ExtractData opens the file unconditionally, so a missing
                    ' file throws.
                    If ProcessCardFactors And CardNum > 1 Then
                        ' The file name is CARD, then a two-digit card number, then the station.
                        ' Str(103) is " 103", so Right(..., 2) gives "03".
                        CardFile = "CARD" & Right(Str(100 + CardNum), 2) & uv.NetStation
                        If Len(Dir(CardFile)) = 0 Then ProcessCardFactors = False 'Only process series cards that have been processed so far.
                    End If
                End If

60:
                'Process the card only if the series is matched
                If ProcessCardFactors Then
                    DebugOut(DebugMode, "Processing card" & Str(CardNum))

                    'Get the Btrieve record length for this category
                    BRecLen = Convert_String_To_Integer(Left(CrdTyp(CardNum), 2))
                    If CardNum = 1 Then
                        If ParcelKeyNum = 1 Then
                            ParcelKeyValue = uv.GetPPNStr(Val(ParcelKeyValue))
                        Else
                            'Check for valid key length
                            ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                            ' A shorter key value is padded with NULs to the key length. A
                            ' 4-character value for an 8-byte key gets 4 NULs.
                            If ParcelKeyLen > Len(ParcelKeyValue) Then
                                ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), Chr(0))
                            End If
                        End If
                        EffectiveSeriesCardNum = 1
                    Else
                        ' Cards after 1 are always read by key number 1, so BKeyNbr becomes 0
                        ' whatever key the caller passed.
                        ParcelKeyNum = 1
                        ' Cards 7, 8 and 9 are always written to series 1, even when a higher
                        ' series card was requested.
                        If CardNum = 7 Or CardNum = 8 Or CardNum = 9 Then
                            EffectiveSeriesCardNum = 1
                        Else
                            EffectiveSeriesCardNum = SeriesCardNum
                        End If
                        ' Keys for cards after 1 are built from the set byte, the 3-byte PPN from
                        ' card 1, the series byte and the card byte. For example, set 1, series 2,
                        ' card 3 gives Chr(1) & PPN & Chr(2) & Chr(3), six characters.
                        ParcelKeyValue = Chr(SetNbr) & PPN & Chr(EffectiveSeriesCardNum) & Chr(CardNum)
                    End If

70:
                    'Get the base record
                    ReadBRecord()

                    If CardNum = 1 Then
80:
                        'Get the position of the PPN from the sysini file item number
                        FileGet(3, NDX1Buf, 64 + PPNItem, True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        ' The PPN item must have type 0.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 0 Then Err.Raise(vbObjectError + 1110)
                        FactorPosition = Convert_String_To_Integer(Mid(NDX2Buf, 5, 2))
                        'Extract the ppn data from the base record
                        PPN = Mid$(RecBuf, FactorPosition, 3)
                        'Convert the ppn to the 0-16,xxx,xxx format
                        PPNum = Convert_String_To_True_Integer(Right$(PPN, 1) & Mid$(PPN, 2, 1) & Left$(PPN, 1) & Chr(0))
                        ' From here on, error messages name the parcel number instead of the key
                        ' that was passed in.
                        ErrKey = Mid(Str(GetPPNbr(PPN)), 2) 'Set for error handling

90:
                        'Get the MAX SUB CARD item from the sysini file
                        FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        'Test the data type
                        FactorPosition = Convert_String_To_Integer(Mid(NDX2Buf, 5, 2))
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2
                                MaxSubCard = Convert_String_To_Integer(Mid(RecBuf, FactorPosition, 2))
                            Case 7
                                MaxSubCard = Asc(Mid(RecBuf, FactorPosition, 1))
                            Case Else
                                Err.Raise(vbObjectError + 1103)
                        End Select

                        ' The series number can only be checked once card 1 has supplied
                        ' MaxSubCard. Asking for series 3 on a parcel whose MAX_SUB_CARD is 2
                        ' raises 1104.
                        If SeriesCardNum > MaxSubCard Then Err.Raise(vbObjectError + 1104)

100:
                        'Get the LCI from the sysini file item number
                        FileGet(3, NDX1Buf, 64 + LCIItem, True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        ' The LCI item must have type 1.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1105)
                        FactorPosition = Convert_String_To_Integer(Mid(NDX2Buf, 5, 2))
                        LCI = UCase(Mid(RecBuf, FactorPosition, 1))  'Get the conversation indicator. Force uppercase

102:
                        'Get the LAST_UPDATE item number from the sysini file
                        FileGet(3, NDX1Buf, 64 + LastUpdateItem, True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        ' LAST_UPDATE must be type 4 or 8. Only type 4 is rewritten in
                        ' ExtractData, because types 6 and 8 raise 1111 there.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 4 And Asc(Mid(NDX2Buf, 3, 1)) <> 8 Then Err.Raise(vbObjectError + 1113)

103:
                        'The PPN data types should be 9 as defined by the Update system
                        FileGet(3, NDX1Buf, CLng(64 + PPN2Item(CardNum)), True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1117)

                    Else
108:
                        'Check to see that the PPN factor is a true integer (09)
                        'The PPN data types should be 9 as defined by the Update system
                        FileGet(3, NDX1Buf, CLng(64 + 256 * (CardNum - 1) + PPN2Item(CardNum)), True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1117)

                        ' The SERIES_CARD data types should be FT_INT2 as defined by the Update system
109:
                        FileGet(3, NDX1Buf, CLng(64 + 256 * (CardNum - 1) + SeriesCardItem(CardNum)), True) 'Get the pointer to the U020NF record
                        ErrCode = Convert_String_To_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1118)

110:
                        'Check for sequence number item #2
                        If CardNum = 2 And SeqNoItem > 0 Then
                            'Check to see that the sequence number data type is FT_INT2
                            FileGet(3, NDX1Buf, CLng(64 + 256 * (CardNum - 1) + SeqNoItem), True) 'Get the pointer to the U020NF record
                            ErrCode = Convert_String_To_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
                            If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1120) 'SEQUENCE_NUMBER
                        End If
                    End If

                    'Extract the data from the INI file and save in record buffer
                    ExtractData()

                    'Write the sub record to the database
                    WriteBRecord()
                End If
            Next I

            DebugOut(DebugMode, "Start of processing of picture and sketch files")
            Dim picfname As String = ""
            Dim sketchfname As String = ""
112:

            'Save parcel picture (if any) and sketch (if any) to the database as needed.
            Dim PictureSupport, SketchSupport As String
            PictureSupport = uv.GetIniFileParm(SysIni, "SYSTEM", "PICTURE_SUPPORT")
            SketchSupport = uv.GetIniFileParm(SysIni, "SYSTEM", "SKETCH_SUPPORT")
            If SkipFlg = 0 Then
113:
                If UCase(PictureSupport) = "YES" Then
                    'The picture file exists so save it to the database
                    DebugOut(DebugMode, "Before saving picture file")
                    uv.SaveJPG("P", PPNum, SeriesCardNum)
                    DebugOut(DebugMode, "After saving picture file")
                End If
114:
                If (UCase(SketchSupport) = "YES") Then
                    'The sketch file exists so save it to the database
                    DebugOut(DebugMode, "Before saving sketch file")
                    uv.SaveJPG("S", PPNum, SeriesCardNum)
                    DebugOut(DebugMode, "After saving sketch file")
                End If
            Else
115:
                If (UCase(PictureSupport) = "YES") Then
                    'The picture file exists so save it to the database
                    uv.JPGfilenames("P", 0, 0, picfname, sketchfname)
                    If File.Exists(picfname) Then
                        DebugOut(DebugMode, "Before saving picture file-skip mode")
                        uv.SaveJPG("P", PPNum, SeriesCardNum)
                        DebugOut(DebugMode, "After saving picture file-skip mode")
                    End If
                End If
116:
                If (UCase(SketchSupport) = "YES") Then
                    'The sketch file exists so save it to the database
                    uv.JPGfilenames("S", 0, 0, picfname, sketchfname)
                    If File.Exists(picfname) Then
                        DebugOut(DebugMode, "Before saving sketch file-skip mode")
                        uv.SaveJPG("S", PPNum, SeriesCardNum)
                        DebugOut(DebugMode, "After saving sketch file-skip mode")
                    End If
                End If
            End If

            ' Closing all file numbers has to wait until after the loop, because ExtractData reads
            ' index files 3 and 4 for every card.
            FileClose()

            'Update the DMAUDIT file
            If AuditFlag Then uv.DMAuditWrite()

            'We no longer need the temporary data files so delete them except in skip mode
            DebugOut(DebugMode, "Delete temporary card files")
120:
            ' Existing card files are deleted in every mode, including skip mode.
            For I As Integer = TotTyp To 1 Step -1
                CardFile = "CARD" & Right(Str(100 + I), 2) & uv.NetStation
                If File.Exists(CardFile) Then File.Delete(CardFile)
            Next

130:
            'Do we have to clear the parcel lock after the write
            If UnlockFlg Then
                DebugOut(DebugMode, "Clear parcel lock")
                ' The unlock is retried for as long as PPNUnlock returns -1. Any other nonzero
                ' result raises 1114.
                Do
                    ErrCode = uv.PPNUnlock()
                Loop While ErrCode = -1
                If ErrCode Then Err.Raise(vbObjectError + 1114)
                uv.z_IOMsg = "UNLOCKED"
            End If

140:
            DebugOut(DebugMode, "----- Exiting UPDATE module")
            uv.Put_Common_Block_File()

        Catch ex As Exception
            'Error message
65000:
            Select Case Err.Number
                Case vbObjectError + 1100
                    Msg = "Univers not initialized"
                Case vbObjectError + 1101
                    Msg = "No key specified"
                Case vbObjectError + 1102
                    Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case vbObjectError + 1103
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case vbObjectError + 1104
                    Msg = "Series card" & Str(SeriesCardNum) & " does not exist for this parcel"
                Case vbObjectError + 1105
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LCI"
                Case vbObjectError + 1106
                    Msg = "MAX SUB CARD item number not found in system initialization file"
                Case vbObjectError + 1107
                    Msg = "LCI item number not found in system initialization file"
                Case vbObjectError + 1108
                    Msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case vbObjectError + 1109
                    Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case vbObjectError + 1110
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN"
                Case vbObjectError + 1111
                    Msg = "Attempt to use depcrecated factor type of 6 or 8"
                Case vbObjectError + 1112
                    Msg = "LAST UPDATE item number not found in system initialization file"
                Case vbObjectError + 1113
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LAST UPDATE"
                Case vbObjectError + 1114
                    Msg = "Error encountered in PPNUnlock module"
                Case vbObjectError + 1115
                    Msg = "PPN_2 item number not found in system ini file for card" & Str(I)
                Case vbObjectError + 1116
                    Msg = "SERIES_CARD item number not found in system ini file for card" & Str(I)
                Case vbObjectError + 1117
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN_2 for card" & Str(CardNum)
                Case vbObjectError + 1118
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str(CardNum)
                Case vbObjectError + 1119
                    Msg = "Wrong UNIVERS version for this module"
                Case vbObjectError + 1120
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SEQUENCE_NUMBER for card 2"
                Case Else
                    If Erl() >= 420 And Erl() <= 429 Then
                        Msg = "Error in card" & Str(CardNum) & " item" & Str(I) & " value (" & TMPNEW & ") "
                    End If
                    'Some other error, just log it and put it in an IO file error
                    Msg = Msg & "Exception number " & Err.Number & " in Update.exe section " & Erl() & " " & ex.Message
                    My.Application.Log.WriteException(ex, TraceEventType.Error, "Update (section " & Erl() & ")")
                    Msg = Msg & " Key(" & ErrKey & ")"
            End Select

            ' The message is written to the application log and also returned through the common
            ' block, which is written back so the caller sees it.
            My.Application.Log.WriteEntry("Update: " & Msg)
            uv.z_IOMsg = Msg
            uv.Put_Common_Block_File()

        End Try

        Exit Sub


    End Sub

    ''' <summary>
    ''' Opens the card's Btrieve file and reads this parcel's record into RecBuf. Every call opens a
    ''' new handle, and WriteBRecord closes it.
    ''' </summary>
    Sub ReadBRecord()
        'Set up the B record file name and get the record
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" & Chr(0)

        ' The buffer must already be BRecLen bytes long before the read, because the same length
        ' is passed to the call.
        DBuf = StrDup(BRecLen, Chr(0))

        'Get the record from the data base
        Do
            BOper = 0
            BStat = 0
            BKey = BFilNam
            BKeyNbr = 0
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop While BStat = 85

        If BStat Then Err.Raise(vbObjectError + 1102)

        'Get the record
        BOper = 105
        BKey = ParcelKeyValue        'One or none key required so it must be key 0
        ' Btrieve key numbers start at 0, while ParcelKeyNum starts at 1.
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)

        If BStat Then Err.Raise(vbObjectError + 1102)

        RecBuf = DBuf         'Put the record in the InRec buffer
    End Sub

    ''' <summary>
    ''' Writes RecBuf back over the record last read, then closes the file. It must follow
    ''' ReadBRecord for the same card.
    ''' </summary>
    Sub WriteBRecord()
        'Write the updated record to the database

        'Put the record to the database
        BOper = 3
        BKey = ParcelKeyValue        'One or none key required so it must be key 0
        BKeyNbr = ParcelKeyNum - 1
        DBuf = RecBuf
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)

        'Close the file so that it is available to other processes
        BStat = UniversDB.Close()
        If BStat Then Err.Raise(vbObjectError + 1102)

    End Sub

    ''' <summary>
    ''' Reads one line per factor, in factor order, from the card's temporary file and puts each
    ''' value into RecBuf at that factor's position and size.
    ''' </summary>
    Sub ExtractData()
        'Extract the card data from the ini file and save in the record buffer

        CardFile = "CARD" & Right(Str(100 + CardNum), 2) & uv.NetStation
        Dim InFile As StreamReader : Dim Text As String
        InFile = New StreamReader(CardFile)  'Open the file to read. The file must exist.
        Text = ""
        'Fetch the U020NF record for each factor on card
        MaxFactors = Asc(Mid$(CrdTyp(CardNum), 10, 1))
        For I As Integer = 1 To MaxFactors
            FileGet(3, NDX1Buf, CLng(64 + 256 * (CardNum - 1) + I), True) 'Get the pointer to the U020NF record
            ErrCode = Convert_String_To_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, ErrCode, True) 'Get the U020NF record
            FactorType = Asc(Mid(NDX2Buf, 3, 1))
            FactorSize = Asc(Mid(NDX2Buf, 4, 1))
            FactorPosition = Convert_String_To_Integer(Mid(NDX2Buf, 5, 2))
            TMP = Mid(RecBuf, FactorPosition, FactorSize)
            ' Line n of the card file belongs to factor n, so the file's lines must follow the
            ' factor order.
            TMPNEW = InFile.ReadLine() 'Read the value from the file

            Select Case FactorType
                Case 0 'Unknown
                    ' Type 0 fields keep their current bytes, and the line read for them is
                    ' ignored.
                    Text = TMP 'Put it back as it was
                Case 1 'Character data
                    ' Character fields are padded with NULs or cut to the field size. With size 5,
                    ' "AB" becomes "AB" plus 3 NULs and "ABCDEFG" becomes "ABCDE".
                    If Len(TMPNEW) < FactorSize Then
                        Text = TMPNEW & StrDup(FactorSize - Len(TMPNEW), Chr(0))  'Insure that the data maintain the full length of the field
                    Else
                        Text = Left(TMPNEW, FactorSize)
                    End If
                Case 2 'signed integer data
                    'Check for card number factor
                    If CardNum > 1 Then
                        ' The SERIES_CARD item is always overwritten with the series this record
                        ' belongs to, whatever the file says.
                        If I = SeriesCardItem(CardNum) Then
                            TMPNEW = LTrim(Str(EffectiveSeriesCardNum))
                        End If
                    End If
                    'Check for sequence number item
                    'SEQUENCE_NUMBER is special in that if it is zero we will start with one for series card two.
                    If CardNum = 2 And SeqNoItem > 0 Then
                        ' A zero SEQUENCE_NUMBER on card 2 becomes the effective series number.
                        ' Nonzero values are kept.
                        If (I = SeqNoItem) And (Val(TMPNEW) = 0) Then
                            TMPNEW = LTrim(Str(EffectiveSeriesCardNum))
                        End If
                    End If
                    Text = Convert_Integer_To_String(Val(TMPNEW))
                Case 3 'Single precision
                    Text = Convert_Single_To_String(Val(TMPNEW))
                Case 4 'Date
                    'Check for the LAST_UPDATE
                    If CardNum = 1 Then
                        'Update the data on the card.
                        If I = LastUpdateItem Then
                            ' DateString is MM-dd-yyyy, so this rearranges it to yyyyMMdd as a
                            ' number.
                            TMPNEW = Right(CStr(DateString), 4) & Left(DateString, 2) & Mid(DateString, 4, 2)
                        End If
                    End If
                    Text = Convert_Double_To_String(CDbl(Val(TMPNEW)))
                Case 5, 7  'Unsigned character, Button
                    Text = Chr(Val(TMPNEW))
                Case 6, 8
                    Err.Raise(vbObjectError + 1111)
                Case 9 'Parcel number
                    'Check for the card 2 PPN item
                    If I = PPN2Item(CardNum) Then
                        TMPNEW = LTrim(Str(PPNum))
                    End If
                    Text = Convert_True_Integer_To_String(Val(TMPNEW))
            End Select

            'Generate audit changes in the database if enabled
            If AuditFlag Then
                ' Only fields whose stored bytes actually change are audited, comparing the old
                ' field bytes with the new ones.
                If Text <> TMP Then
                    uv.DMAuditAdd(Initial, SetNbr, PPN, CardNum, I, EffectiveSeriesCardNum, FactorType, TMP, Text)
                End If
            End If
            'Write the value to the database
            DebugOut(DebugMode, _
                String.Format("Card({0}) Factor({1}) Type({2}) Pos({3}) Len({4}) In[{5}] Out[{6}]", _
                               CardNum, I, FactorType, FactorPosition, FactorSize, TMPNEW, Routines.Convert_String_to_Hex(Text)))

            ' A Mid assignment never changes the length of RecBuf, and it replaces at most
            ' FactorSize characters.
            Mid(RecBuf, FactorPosition, FactorSize) = Text
        Next I

        InFile.Close() 'Close the input file
    End Sub


    ''' <summary>
    ''' Does nothing unless DebugMode is nonzero. Otherwise it appends a line to DEBUG.TXT in the
    ''' current directory.
    ''' </summary>
    Sub DebugOut(ByVal DebugMode As Integer, ByVal Msg As String)
        Dim Prog As String, YrMoDa As Date, FileNum As Integer
        Dim DebugFile As String
        Prog = "UPDATE"
        If DebugMode = False Then Exit Sub
        YrMoDa = Now
        DebugFile = "DEBUG.TXT"

        Dim writer As StreamWriter = New StreamWriter(DebugFile, True)
        With writer
            .WriteLine(LSet(Prog, 10) & Format(YrMoDa, "d") & "  " & Format(YrMoDa, "t") & "  " & Msg)
        End With
        writer.Close()

    End Sub

End Module
