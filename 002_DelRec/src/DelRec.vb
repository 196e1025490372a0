' Deletes one series card from a parcel. It removes that card's sub-record from each card's B
' file, renumbers the higher series cards down by one, and lowers the stored maximum card counts
' in the parcel's card-1 record. Main reads settings from the common block, SYSTEM.INI and the
' command line (key number, then series card number). It then loops over the cards. Card 1 must
' come first: ReadBRecord keeps that record open in UniversDB and sets PPN and LCI, which later
' cards use to build keys and choose files. DeleteBRecord handles each other card. WriteBRecord
' saves card 1 last. The result or an error message goes back through uv.z_IOMsg.
Imports Ixrolia.Univers
Imports Ixrolia.Univers.Routines

Module DelRec
    ''' <summary>
    ''' Opened by ReadBRecord for card 1 and kept open across the card loop, so WriteBRecord can
    ''' later update the same record and close it.
    ''' </summary>
    Dim UniversDB As Btrv
    Dim uv As New Routines
    Dim I As Integer
    Dim TMP As String
    Dim ErrCode As Integer = 0
    Dim ErrKey As String
    Dim PPNItem As Integer
    Dim PPNum As Integer
    Dim PPN As String = ""
    Dim LCIItem As Integer
    Dim SeqNoItem As Integer
    ''' <summary>
    ''' Filled by GetCrd and indexed by card number 1..TotTyp; the first two characters of each
    ''' entry give that card's B record length.
    ''' </summary>
    Dim CrdTyp(50) As String
    ''' <summary>
    ''' Per card, the SYSTEM.INI item number of the series card field; entry 1 is left at 0 because
    ''' card 1 is never a series record.
    ''' </summary>
    Dim SeriesCardItem(50)
    Dim SeriesCardNum As Integer
    Dim LCI As String = ""
    Dim SC As Integer
    Dim Secur As String
    Dim SetNbr As Integer
    Dim KeyItm As String
    Dim KeyLen As String
    Dim KeyAtr As String
    Dim TotTyp As Integer
    Dim Msg As String
    Dim SecErr As Integer
    Dim DebugMode As Integer
    ''' <summary>
    ''' The parcel key value for card 1, taken from uv.z_IOMsg at start-up; it is also reshaped to
    ''' the key's stored form before the read.
    ''' </summary>
    Dim ParcelKeyValue As String
    ''' <summary>
    ''' Sub-record key: byte 1 is the set number, bytes 2-4 the PPN, byte 5 the series number and
    ''' byte 6 the card number; DeleteBRecord rewrites byte 5 while renumbering.
    ''' </summary>
    Dim ParcelKeyValue2 As String
    Dim ParcelKeyLen As Integer
    Dim ParcelKeyNum As Integer
    Dim ParcelKeyNum2 As Integer
    ''' <summary>
    ''' One less than MaxSubCard; this value is written into every max card count field. The same
    ''' value is returned to the caller, e.g. 5 becomes 4.
    ''' </summary>
    Dim NewMaxSubCard As Short
    Dim MaxSubCard As Integer
    Dim MaxSubCardItem As Integer
    Dim MaxLandCardItem As Integer
    Dim MaxResCardItem As Integer
    Dim MaxObyCardItem As Integer
    Dim MaxCbldCardItem As Integer
    Dim MaxCobyCardItem As Integer
    Dim MaxKeyNum As Integer
    Dim MaxFactors As Integer
    Dim FacRec As Integer
    Dim FacRecLen As Integer
    Dim FactorSize As Integer
    Dim FactorType As Integer
    Dim FactorPosition As Integer
    Dim FactorData As String
    ''' <summary>
    ''' NDX1Buf holds a 2-byte record number read from the U020NA file. NDX2Buf holds a descriptor
    ''' from U020NF: byte 3 is a data type code and bytes 5-6 give the field's position in the B
    ''' record.
    ''' </summary>
    Dim NDX1Buf As String
    Dim NDX2Buf As String
    Dim CardNum As Integer

    Dim BFilNam As String 'B file name
    Dim BRecLen As Integer 'B file record length
    Dim BRecLen2 As Integer 'another B file record length
    Dim BStat As Integer 'Btrieve status
    Dim BOper As Integer 'Btrieve operation
    Dim BKey As String 'B file key
    Dim BKeyNbr As Integer 'key number
    Dim RecBuf As String ' B rec buffer
    Dim DBuf As String ' Btrieve data buffer
    Dim Dbuf2 As String 'another Btrieve data buffer

    Sub Main()
        Dim I As Integer
        Dim Card As Integer
        Dim Temp As String
        Dim NSBuf As String
        Dim NSRecNbr As Integer
        Dim NFRecLen As Integer
        Dim JPGSupported As String
        Dim SketchSupported As String
        Try
            ' The common block must be loaded before any uv field is read; z_IOMsg carries the key
            ' value in and, at the end, the result or error message out.
            uv.Get_Common_Block_File()
            uv.Issu = "7.6.66.0"
            uv.z_mod = -7
            ParcelKeyValue = uv.z_IOMsg : uv.z_IOMsg = ""
            ErrKey = ParcelKeyValue

5:          If uv.z_1 = 0 Then
                ' z_1 = 0 means Univers was never initialised; -2 below means a version mismatch.
                ' Both abort before any file is touched.
                Err.Raise(vbObjectError + 1100)
            End If

            If uv.z_1 = -2 Then
                Err.Raise(vbObjectError + 1124)
            End If

            uv.ModuleRevision(5, uv.Issu)

            ' Security string passed to GetCrd, built from the version and user fields plus a
            ' fixed suffix.
            Secur = uv.z_ver & uv.z_user & "  Univers "
            SetNbr = 1

10:         Temp = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(Temp, "CARD_1", "PPN")
            ' PPN item number defaults to 1 when SYSTEM.INI has no entry, unlike the items below,
            ' which are mandatory.
            If TMP = vbNullString Then
                PPNItem = 1
            Else
                PPNItem = Val(TMP)
            End If

20:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_LAND_CARD")
            ' Each max card count item is required; a missing one raises its own error code so the
            ' message names the exact item.
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1111)
            Else
                MaxLandCardItem = Val(TMP)
            End If

21:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_RES_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1112)
            Else
                MaxResCardItem = Val(TMP)
            End If

22:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_OBY_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1113)
            Else
                MaxObyCardItem = Val(TMP)
            End If

23:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_CBLD_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1114)
            Else
                MaxCbldCardItem = Val(TMP)
            End If

24:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_COBY_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1115)
            Else
                MaxCobyCardItem = Val(TMP)
            End If

25:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1106)
            Else
                MaxSubCardItem = Val(TMP)
            End If

30:         TMP = uv.GetIniFileParm(Temp, "CARD_1", "LCI")
            ' After this, GetCrd fills KeyItm, KeyLen, KeyAtr, TotTyp and CrdTyp, which the key
            ' checks and the card loop depend on.
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1107)
            Else
                LCIItem = Val(TMP)
            End If

32:         uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)

34:         SeriesCardItem(1) = 0

            ' Only cards 2..TotTyp have a series card item, read from sections such as CARD_2;
            ' Mid(Str(I),2) drops the leading space Str adds for positive numbers.
            For I = 2 To TotTyp
                TMP = uv.GetIniFileParm(Temp, "CARD_" & Mid(Str(I), 2), "SERIES_CARD")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1122)
                Else
                    SeriesCardItem(I) = Val(TMP)
                End If
            Next

40:         If My.Application.CommandLineArgs.Count < 2 Then
                ' Two arguments are required: the key number, then the series card number to
                ' delete. Series 1 is rejected because it is the base card.
                Err.Raise(vbObjectError + 1101)
            End If
            ParcelKeyNum = Val(My.Application.CommandLineArgs.Item(0))
            SeriesCardNum = Val(My.Application.CommandLineArgs.Item(1))
            If (SeriesCardNum < 2) Then
                Err.Raise(vbObjectError + 1120)
            End If

            ' Number of keys is the length of KeyItm up to its first null; e.g. "ABC" followed by
            ' nulls gives 3, and a string with no null gives its full length.
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1
            If (ParcelKeyNum < 1) Or (ParcelKeyNum > MaxKeyNum) Then
                Err.Raise(vbObjectError + 1109)
            End If
            ' Bit 0 of the key's attribute byte marks a non-unique key; such a key could match
            ' more than one parcel, so it is refused.
            If (Asc(Mid$(KeyAtr, ParcelKeyNum, 1)) And 1) Then
                Err.Raise(vbObjectError + 1108)
            End If

            ' Record 16 of the 4-byte-record NS file supplies the U020NF record length: its first
            ' byte plus 13, e.g. byte value 51 gives 64.
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)
            NSBuf = Space(4)
            NSRecNbr = 16
            FileGet(1, NSBuf, NSRecNbr, True)
            NFRecLen = Asc(Left(NSBuf, 1)) + 13
            FileClose(1)

            ' Files 3 and 4 stay open for the whole run; item number gives a record in file 3,
            ' whose 2-byte value is a record number in file 4 holding the field descriptor.
            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, NFRecLen)
            NDX2Buf = Space(NFRecLen)

50:         For Card = 1 To TotTyp
                CardNum = Card
                Dim Keep As Boolean = True
                ' LCI is still empty on card 1's pass, which is handled regardless; later cards
                ' 3-4 are processed only for LCI "R" and 5-6 only for "C". Cards 7-9 are skipped.
                If ((CardNum = 3) Or (CardNum = 4)) AndAlso (LCI <> "R") Then
                    Keep = False
                End If
                If ((CardNum = 5) Or (CardNum = 6)) AndAlso (LCI <> "C") Then
                    Keep = False
                End If
                If (CardNum = 7) Or (CardNum = 8) Or (CardNum = 9) Then
                    Keep = False
                End If

                If Keep Then
60:                 If CardNum = 1 Then
                        ' Card 1 is read by the caller's chosen key. Key 1 is converted through
                        ' GetPPNstr; any other key is null-padded to its defined length, e.g.
                        ' length 10 and value "AB" gives "AB" plus 8 nulls.
                        BRecLen = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        If ParcelKeyNum = 1 Then
                            ParcelKeyValue = GetPPNstr(Val(ParcelKeyValue))
                        Else
                            ParcelKeyLen = Asc(Mid$(KeyLen, ParcelKeyNum, 1))
                            If ParcelKeyLen > Len(ParcelKeyValue) Then ParcelKeyValue += StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                        End If
62:
                    ElseIf (CardNum = 7) Or (CardNum = 8) Or (CardNum = 9) Then
                        BRecLen2 = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        ParcelKeyNum2 = 1
                        ParcelKeyValue2 = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)
64:
                    Else
                        BRecLen2 = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        ParcelKeyNum2 = 1
                        ' Sub-records are read through key number 1 using the PPN found on card 1;
                        ' the series byte starts at the card being deleted.
                        ParcelKeyValue2 = Chr(SetNbr) & PPN & Chr(SeriesCardNum) & Chr(CardNum)
                    End If

70:                 If CardNum = 1 Then
                        ' ReadBRecord fills RecBuf. Each field is then located through the
                        ' descriptor chain: item number → record 64+item in file 3 → descriptor in
                        ' file 4 → position in RecBuf.
                        ReadBRecord()
                        ' With the default PPNItem of 1 this reads record 65 of file 3.
                        FileGet(3, NDX1Buf, 64 + PPNItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        ' The PPN field must carry type code 0; any other code aborts before PPN
                        ' is taken as 3 raw bytes.
                        If Asc(Mid$(NDX2Buf, 3, 1)) <> 0 Then
                            Err.Raise(vbObjectError + 1110)
                        End If
                        FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                        PPN = Mid$(RecBuf, FactorPosition, 3)
                        ' From here, error messages show the parcel number rather than the key
                        ' text passed in.
                        ErrKey = Mid(Str(GetPPNbr(PPN)), 2)

72:                     FileGet(3, NDX1Buf, 64 + LCIItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        If Asc(Mid$(NDX2Buf, 3, 1)) <> 1 Then
                            Err.Raise(vbObjectError + 1105)
                        End If
                        FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                        ' Uppercased so the "R"/"C" tests here and in the Keep filter match either
                        ' case.
                        LCI = UCase(Mid$(RecBuf, FactorPosition, 1))

74:                     FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                        ' Only type codes 2 and 7 are accepted for the count: 2 is read as a
                        ' 2-byte integer, 7 as a single byte.
                        Select Case Asc(Mid$(NDX2Buf, 3, 1))
                            Case 2 '2 byte integer
                                MaxSubCard = Convert_String_to_Integer(Mid$(RecBuf, FactorPosition, 2))
                            Case 7 '1 byte integer
                                MaxSubCard = Asc(Mid$(RecBuf, FactorPosition, 1))
                            Case Else
                                Err.Raise(vbObjectError + 1103)
                        End Select
                        ' The series to delete must not be above the parcel's current card count,
                        ' e.g. deleting series 6 of 5 is refused.
                        If (SeriesCardNum > MaxSubCard) Then
                            Err.Raise(vbObjectError + 1121)
                        End If
                        ' The count is changed in RecBuf only; nothing is written until
                        ' WriteBRecord runs after all sub-records are handled.
                        NewMaxSubCard = MaxSubCard - 1
                        Select Case Asc(Mid$(NDX2Buf, 3, 1))
                            Case 2 '2 byte integer
                                Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                            Case 7 '1 byte integer
                                Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                        End Select

76:                     FileGet(3, NDX1Buf, 64 + MaxLandCardItem, True)
                        ' The land card count is set to the same new value as the sub card count,
                        ' in whichever width its own type code specifies.
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                        Select Case Asc(Mid$(NDX2Buf, 3, 1))
                            Case 2 '2 byte integer
                                Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                            Case 7 '1 byte integer
                                Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                            Case Else
                                Err.Raise(vbObjectError + 1104)
                        End Select

80:                     If LCI = "R" Then
                            ' Residential parcels also update the RES and OBY counts; others
                            ' update CBLD and COBY below. All receive NewMaxSubCard.
                            FileGet(3, NDX1Buf, 64 + MaxResCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                            Select Case Asc(Mid$(NDX2Buf, 3, 1))
                                Case 2 '2 byte integer
                                    Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                                Case 7 '1 byte integer
                                    Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1116)
                            End Select

82:                         FileGet(3, NDX1Buf, 64 + MaxObyCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                            Select Case Asc(Mid$(NDX2Buf, 3, 1))
                                Case 2 '2 byte integer
                                    Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                                Case 7 '1 byte integer
                                    Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1117)
                            End Select
84:
                        Else
                            FileGet(3, NDX1Buf, 64 + MaxCbldCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                            Select Case Asc(Mid$(NDX2Buf, 3, 1))
                                Case 2 '2 byte integer
                                    Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                                Case 7 '1 byte integer
                                    Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1118)
                            End Select

86:                         FileGet(3, NDX1Buf, 64 + MaxCobyCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))
                            Select Case Asc(Mid$(NDX2Buf, 3, 1))
                                Case 2 '2 byte integer
                                    Mid$(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(NewMaxSubCard)
                                Case 7 '1 byte integer
                                    Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1119)
                            End Select
                        End If
90:
                    Else    'go through if for sub records
                        ' Every card after the first goes through DeleteBRecord, which relies on
                        ' MaxSubCard and PPN read from card 1.
                        DeleteBRecord()
                    End If
                End If
            Next

            ' Reverses the 3 PPN bytes and appends a null before conversion; bytes a,b,c become
            ' c,b,a,0.
            PPNum = Convert_String_to_True_Integer(Right(PPN, 1) & Mid(PPN, 2, 1) & Left(PPN, 1) & vbNullChar)

92:         JPGSupported = uv.GetIniFileParm(Temp, "SYSTEM", "PICTURE_SUPPORT")
            ' Picture and sketch files for the deleted series are removed only when the matching
            ' SYSTEM section flag is "YES" in any case.
            SketchSupported = uv.GetIniFileParm(Temp, "SYSTEM", "SKETCH_SUPPORT")
93:         If JPGSupported <> vbNullString AndAlso UCase(JPGSupported) = "YES" Then uv.DeleteJPG("P", PPNum, SeriesCardNum)
94:         If SketchSupported <> vbNullString AndAlso UCase(SketchSupported) = "YES" Then uv.DeleteJPG("S", PPNum, SeriesCardNum)

100:        CardNum = 1
            ' CardNum is reset to 1 so any Btrieve error message names card 1. WriteBRecord then
            ' saves the updated counts and closes UniversDB.
            WriteBRecord()
            ' With no arguments this closes every file opened with FileOpen, here files 3 and 4.
            FileClose()

            ' Success result: the new card count as text, with Str's leading space removed.
            uv.z_IOMsg = Mid$(Str$(NewMaxSubCard), 2)

110:        uv.Put_Common_Block_File()

        Catch ex As Exception
65000:      Select Case Err.Number
                ' Each raised code maps to its own message. The state fields shown, such as BStat,
                ' BOper, CardNum, SC, NDX2Buf and ErrKey, hold their values from the failing step.
                Case vbObjectError + 1100
                    Msg = "Univers not initialized"
                Case vbObjectError + 1101
                    Msg = "No key and/or series card specified"
                Case vbObjectError + 1102
                    ' SC is the series number being worked on when the failure happened; it is
                    ' left out when 0, i.e. outside the renumbering part of DeleteBRecord.
                    Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) &
                          " for card" & Str(CardNum)
                    If SC > 0 Then Msg = Msg & ", series" & Str(SC)
                    Msg = Msg + " Key(" + ErrKey + ")"
                Case vbObjectError + 1103
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case vbObjectError + 1104
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX LAND CARD"
                Case vbObjectError + 1105
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for LCI"
                Case vbObjectError + 1106
                    Msg = "MAX SUB CARD item number not found in system initialization file"
                Case vbObjectError + 1107
                    Msg = "LCI item number not found in system initialization file"
                Case vbObjectError + 1108
                    Msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case vbObjectError + 1109
                    Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case vbObjectError + 1110
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for PPN"
                Case vbObjectError + 1111
                    Msg = "MAX LAND CARD item number not found in system initialization file"
                Case vbObjectError + 1112
                    Msg = "MAX RES CARD item number not found in system initialization file"
                Case vbObjectError + 1113
                    Msg = "MAX OBY CARD item number not found in system initialization file"
                Case vbObjectError + 1114
                    Msg = "MAX CBLD CARD item number not found in system initialization file"
                Case vbObjectError + 1115
                    Msg = "MAX COBY CARD item number not found in system initialization file"
                Case vbObjectError + 1116
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX RES CARD"
                Case vbObjectError + 1117
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX OBY CARD"
                Case vbObjectError + 1118
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX CBLD CARD"
                Case vbObjectError + 1119
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX COBY CARD"
                Case vbObjectError + 1120
                    Msg = "Series card 1 cannot be deleted"
                Case vbObjectError + 1121
                    Msg = "Series card" & Str(SeriesCardNum) & " does not exist for this parcel"
                Case vbObjectError + 1122
                    Msg = "SERIES_CARD item number not found in system ini file for card" & Str(I)
                Case vbObjectError + 1123
                    Msg = "Unexpected data type" & Str(Asc(Mid$(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str(CardNum)
                Case vbObjectError + 1124
                    Msg = "Wrong UNIVERS version for this module"
                Case Else
                    ' Unexpected exceptions report Erl, the last numeric label passed in Main, and
                    ' are also written to the application log.
                    Msg = "Exception number " & Err.Number & " in DelRec.exe section " & Erl() & " " & ex.Message
                    My.Application.Log.WriteException(ex, TraceEventType.Error, "DelRec (section " & Erl() & ")")
                    Msg = Msg + " Key(" + ErrKey + ")"
            End Select
            ' The message is logged and returned through the common block; saving the block again
            ' lets the caller read it.
            My.Application.Log.WriteEntry("DelRec: " + Msg)
            uv.z_IOMsg = Msg
            uv.Put_Common_Block_File()
        End Try
    End Sub

    ''' <summary>
    ''' Opens card CardNum's B file and reads the card-1 record by the caller's key into RecBuf; the
    ''' file is left open for WriteBRecord.
    ''' </summary>
    Sub ReadBRecord()
        'Read target B record

        'Set up
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" 'B file name
        ' The file name uses two digits from Right(Str(100+CardNum),2), e.g. card 1 gives
        ' U020NB01.MKD; the buffer is sized from BRecLen, so that must be set first.
        DBuf = StrDup(BRecLen, vbNullChar) 'Btrieve data record len
        SC = 0

        'open B file
        Do
            ' Opening is repeated for as long as the status is 85; any other nonzero status
            ' aborts.
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.BStat
        Loop While BStat = 85
        If BStat Then Err.Raise(vbObjectError + 1102)

        'read B rec
        BOper = 105
        BKey = ParcelKeyValue
        ' Key numbers from the command line start at 1, while the call takes them starting at 0.
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
        ' Fields are edited in RecBuf so that DBuf can be reused; WriteBRecord copies RecBuf back
        ' before writing.
        RecBuf = DBuf
    End Sub

    ''' <summary>
    ''' Must follow ReadBRecord on the same UniversDB, since it rewrites the record that was read
    ''' with the same key and key number.
    ''' </summary>
    Sub WriteBRecord()
        'Write back B record and close B file

        'do it
        SC = 0
        BOper = 3
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        DBuf = RecBuf
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)

        If BStat Then Err.Raise(vbObjectError + 1102)
        ' Closing is checked too, so a failed close is reported rather than treated as success.
        BStat = UniversDB.Close()
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub

    ''' <summary>
    ''' Removes the sub-record for SeriesCardNum from card CardNum's file. Each higher series then
    ''' moves down one, so the series numbers stay contiguous.
    ''' </summary>
    Sub DeleteBRecord()
        'Do the actual destruction of data

        Dim I As Integer
        Dim B4B1Key As String

        'Set up
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" 'B file name
        ' SC stays 0 while opening, so errors here report no series; it is set to the series
        ' number once records are touched.
        SC = 0

        'open B file
        Dim U20NBFileNbr As Btrv
        ' Each card opens its own Btrv object, so UniversDB and its card-1 record stay open
        ' alongside it.
        Do
            U20NBFileNbr = New Btrv(BFilNam)
            BStat = U20NBFileNbr.BStat
        Loop While BStat = 85
        If BStat Then Err.Raise(vbObjectError + 1102)

        'read B rec
        SC = SeriesCardNum
        BOper = 105
        BKey = ParcelKeyValue2
        BKeyNbr = ParcelKeyNum2 - 1
        BStat = U20NBFileNbr.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
        ' Status 4 is the only nonzero status let through; then there is nothing to delete for
        ' this card, but renumbering still runs.
        If BStat <> 4 Then
            If BStat Then Err.Raise(vbObjectError + 1102)

            'delete B rec
            BOper = 4
            BStat = U20NBFileNbr.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
            If BStat Then Err.Raise(vbObjectError + 1102)
        End If

        'reorder subrecs
        If SeriesCardNum < MaxSubCard Then 'F243070
            ' Example: deleting series 3 of 5 moves 4 to 3, then 5 to 4. Order matters: each
            ' record moves into the number just freed.
            For I = SeriesCardNum + 1 To MaxSubCard
                Mid$(ParcelKeyValue2, 5, 1) = Chr(I)
                SC = I
                BOper = 105
                BKey = ParcelKeyValue2
                BKeyNbr = ParcelKeyNum2 - 1
                BStat = U20NBFileNbr.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
                If BStat Then Err.Raise(vbObjectError + 1102)
                ' The record's own bytes hold its key fields; its series byte and series field are
                ' rewritten to I-1 before it is re-added.
                B4B1Key = Dbuf2    'save B4 key
                Mid$(ParcelKeyValue2, 5, 1) = Chr(I - 1)
                Mid$(B4B1Key, 5, 1) = Chr(I - 1)

                'get series card item in fac key file
                FileGet(3, NDX1Buf, ((CardNum - 1) * 256) + 64 + SeriesCardItem(CardNum), True)
                ' Record number in file 3 is offset by 256 per card, e.g. card 2 with item 5 gives
                ' 256+64+5 = 325.
                FacRec = Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                ' The series field must have type code 2, so it is always written as a 2-byte
                ' integer.
                If Asc(Mid$(NDX2Buf, 3, 1)) <> 2 Then
                    Err.Raise(vbObjectError + 1123)
                End If
                FactorPosition = Convert_String_to_Integer(Mid$(NDX2Buf, 5, 2))

                ' Writes the new series number into the record data so it matches the new key
                ' byte.
                Mid$(B4B1Key, FactorPosition, 2) = Convert_Integer_to_String(I - 1)

                BOper = 4
                ' Removes the record read for series I, using the key variables set for that read.
                BStat = U20NBFileNbr.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
                If BStat Then Err.Raise(vbObjectError + 1102)

                ' Re-adds the saved record under the key for series I-1; if this step fails, the
                ' record just removed is not restored.
                BOper = 2
                BKey = ParcelKeyValue2
                BKeyNbr = ParcelKeyNum2 - 1
                Dbuf2 = B4B1Key
                BStat = U20NBFileNbr.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
                If BStat Then Err.Raise(vbObjectError + 1102)
            Next
        End If    'end of F243070

        'close B file
        SC = 0
        ' SC is cleared first so a close error reports no series.
        BStat = U20NBFileNbr.Close()
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub

End Module
