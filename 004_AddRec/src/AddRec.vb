' Creates the records for a new sub card number of one parcel. It reads and locks the parcel's
' card-1 record, adds one to its max sub card counter, copies the new value into the land counter
' and into either the RES and OBY or the CBLD and COBY counters, then inserts one record per
' further card type. Each inserted record is keyed by set number, PPN, new sub card and card
' number. Each field's offset and type is found through two index files: file 3 gives a pointer
' and file 4 gives the field's type byte and position. Card 1 stays open and locked until all
' inserts are done and is then written back, and the new number or an error message is returned
' through the common block.
Imports Ixrolia.Univers

Module AddRec

    Private uv As New Ixrolia.Univers.Routines
    ''' <summary>
    ''' Opened by ReadBRecord on the card-1 file and left open, still locked, until WriteBRecord
    ''' updates and closes it after every other card is inserted.
    ''' </summary>
    Private UniversDB As Btrv

    ' module level variables
    Dim I As Integer, TMP As String
    Dim ErrCode As Int32 = 0
    Dim ErrKey As String                                  'for error handler
    Dim DebugMode As Integer                              '0=> no debug, 1= dbl step, 2= run w/errtrap
    Dim PPNItem As Integer, PPNum As Integer
    Dim LCIItem As Integer
    Dim SeqNoItem As Integer
    Dim LCI As String = ""
    Dim PPN As String = ""
    ''' <summary>
    ''' Indexed by card type 1 to TotTyp with element 0 unused; the first two bytes of each CrdTyp
    ''' entry give that card's record length.
    ''' </summary>
    Dim CrdTyp(0 To 50) As String
    Dim PPN2Item(0 To 50)
    Dim SeriesCardItem(0 To 50)
    Dim Secur As String
    Dim SetNbr As Integer, KeyItm As String, KeyLen As String, KeyAtr As String, TotTyp As Integer
    Dim Msg As String                     'message for error log
    Dim SecErr As Integer                 'ignored
    Dim ParcelKeyValue As String
    Dim ParcelKeyValue2 As String
    Dim ParcelKeyLen As Integer
    Dim ParcelKeyNum As Integer
    Dim ParcelKeyNum2 As Integer
    ''' <summary>
    ''' Holds the incremented max sub card value. It is written into every card-1 counter, becomes
    ''' byte 5 of each new card key and is returned to the caller.
    ''' </summary>
    Dim NewMaxSubCard As Short
    Dim MaxSubCard As Integer
    Dim MaxSubCardItem As Integer
    Dim MaxLandCardItem As Integer
    Dim MaxResCardItem As Integer
    Dim MaxObyCardItem As Integer
    Dim MaxCbldCardItem As Integer
    Dim MaxCobyCardItem As Integer
    Dim MaxKeyNum As Int32

    Dim MaxFactors As Integer
    Dim FacRec As Integer, FacRecLen As Integer
    Dim FactorSize As Integer, FactorType As Integer, FactorPosition As Integer
    Dim FactorData As String
    ''' <summary>
    ''' NDX1Buf receives a 2-byte pointer from file 3; NDX2Buf receives a descriptor from file 4
    ''' whose byte 3 is the data type and bytes 5-6 the 1-based field position in the record.
    ''' </summary>
    Dim NDX1Buf As String, NDX2Buf As String
    Dim CardNum As Integer
    Dim BFilNam As String, BRecLen As Integer, BRecLen2 As Integer, BStat As Integer, BOper As Integer
    Dim BKey As String, BKeyNbr As Integer, RecBuf As String, DBuf As String, Dbuf2 As String


    Sub Main()
        Try
            uv.Get_Common_Block_File()
            uv.Issu = "7.6.66.0"                     'max version of univers vb compatible with this vb version
            uv.z_mod = -5

            ' On entry the common block message carries the parcel key value. It is cleared so it
            ' later holds only the result or the error text. ErrKey starts as this raw key and
            ' becomes the PPN digits once card 1 is read.
            ParcelKeyValue = uv.z_IOMsg
            uv.z_IOMsg = ""
            ErrKey = ParcelKeyValue

5:          If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100)
            If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1124)
            uv.ModuleRevision(2, uv.Issu)

            ' get default values for the ini file
            Secur = uv.z_ver & uv.z_user & "  " & "Univers "
            ' The set number becomes the first byte of every new card key.
            SetNbr = 1
10:         Dim C As String = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(C, "CARD_1", "PPN")
            ' Only PPN falls back to a default of 1; the MAX_* and LCI items have no default, and
            ' each raises its own code that the handler turns into a message naming the missing
            ' item.
            If TMP = vbNullString Then PPNItem = 1 Else PPNItem = Val(TMP)

20:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_LAND_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1111) Else MaxLandCardItem = Val(TMP)
21:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_RES_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1112) Else MaxResCardItem = Val(TMP)
22:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_OBY_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1113) Else MaxObyCardItem = Val(TMP)
23:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_CBLD_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1114) Else MaxCbldCardItem = Val(TMP)
24:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_COBY_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1115) Else MaxCobyCardItem = Val(TMP)
25:         TMP = uv.GetIniFileParm(C, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1106) Else MaxSubCardItem = Val(TMP)

30:         TMP = uv.GetIniFileParm(C, "CARD_1", "LCI")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1107) Else LCIItem = Val(TMP)

            ' get card types
37:         uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)
            'Get the PPN_2 items from the system.ini file
38:         For I = 1 To TotTyp
                TMP = uv.GetIniFileParm(C, "CARD_" & Mid(Str(I), 2), "PPN_2")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1120)
                Else
                    PPN2Item(I) = Val(TMP)
                End If
            Next I
            'Get the SERIES_CARD item from the system.ini file

39:         SeriesCardItem(1) = 0  ' not needed for card 1
            ' These item numbers are used by CreateBRecord as offsets inside each card's 256-entry
            ' block of file 3.
            For I = 2 To TotTyp     '  card 2 will have this defined in the ini file.
                TMP = uv.GetIniFileParm(C, "CARD_" & Mid(Str(I), 2), "SERIES_CARD")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1121)
                Else
                    SeriesCardItem(I) = CDbl(Val(TMP))
                End If
            Next I
            TMP = uv.GetIniFileParm(C, "CARD_2", "SEQUENCE_NUMBER")
            ' Optional; zero turns off the sequence field write for card 2 in CreateBRecord.
            If TMP = vbNullString Then SeqNoItem = 0 Else SeqNoItem = Val(TMP)

            ' get parameters
40:         If My.Application.CommandLineArgs.Count < 1 Then Err.Raise(vbObjectError + 1101)
            ' Key numbers on the command line are 1-based and the Btrieve calls subtract 1. A
            ' non-numeric argument gives Val 0, which the range check below rejects with 1109.
            ParcelKeyNum = CInt(Val(My.Application.CommandLineArgs(0)))

            ' get parcel key length
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1                                  'find max poss key id
            ' MaxKeyNum counts KeyItm characters before the first null: three key ids followed by
            ' nulls give InStr 4 and MaxKeyNum 3. The appended null makes a KeyItm with no null
            ' count in full.
            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then Err.Raise(vbObjectError + 1109)
            ' KeyAtr holds one byte per key. A set low bit marks a key that is not unique, so a
            ' GET EQUAL on it could match more than one parcel, and the run stops with 1108.
            If Asc(Mid(KeyAtr, ParcelKeyNum, 1)) And &H1 Then Err.Raise(vbObjectError + 1108)    'Need to get PPN who's dup key is 2

            ' Open Univers Naming file to get record length
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)
            ' get NDX lengths
            Dim U11Buf As String = Space(4)
            Dim recpos As Integer = &H10
            FileGet(1, U11Buf, recpos, True)
            ' The naming file is read in 4-byte records, so record 16 is fetched. Its first byte
            ' plus 13 gives the descriptor length in file 4; e.g. a first byte of 19 gives 32-byte
            ' descriptors.
            Dim NDX_Len1 As Integer = Asc(Left(U11Buf, 1)) + &HD
            FileClose(1)

            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
            ' Files 3 and 4 stay open through the card loop and CreateBRecord and are closed by
            ' the FileClose after the loop.
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, NDX_Len1)
            NDX2Buf = Space(NDX_Len1)

            ' create the B cards
50:         For CardIndex As Integer = 1 To TotTyp
                CardNum = CardIndex
                Dim ProcessCard As Boolean
                ProcessCard = True
                ' Card 1 always comes first and sets LCI, so cards 3-4 are made only for LCI R and
                ' cards 5-6 only for LCI C; cards 7-9 are skipped.
                If (CardNum = 3 Or CardNum = 4) _
                         AndAlso LCI <> "R" Then ProcessCard = False
                If (CardNum = 5 Or CardNum = 6) _
                         AndAlso LCI <> "C" Then ProcessCard = False
                If (CardNum = 7 Or CardNum = 8 Or CardNum = 9) Then ProcessCard = False
                If ProcessCard Then
60:                 If CardNum = 1 Then
                        BRecLen = Routines.Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        ' Key 1 is converted from its numeric value to the stored PPN form by
                        ' GetPPNStr. Other keys are padded with nulls to their KeyLen length so
                        ' GET EQUAL compares the whole key field.
                        If ParcelKeyNum = 1 Then
                            ParcelKeyValue = Routines.GetPPNStr(Val(ParcelKeyValue))
                        Else
                            ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                            If ParcelKeyLen > Len(ParcelKeyValue) Then ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                        End If
62:                 ElseIf CardNum = 7 Or CardNum = 8 Or CardNum = 9 Then
                        BRecLen2 = Routines.Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        ParcelKeyNum2 = 1
                        ParcelKeyValue2 = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)
64:                 Else
                        BRecLen2 = Routines.Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                        ParcelKeyNum2 = 1
                        ' The new key is six bytes: set number, the 3-byte PPN from card 1, new
                        ' sub card, card number. For sub card 4 of card 2 that is Chr(1) & PPN &
                        ' Chr(4) & Chr(2); CreateBRecord relies on this layout.
                        ParcelKeyValue2 = Chr(SetNbr) & PPN & Chr(NewMaxSubCard) & Chr(CardNum)
                    End If

70:                 If CardNum = 1 Then
                        ' Loads the locked card-1 record into RecBuf; every change below edits
                        ' RecBuf only, until WriteBRecord stores it.
                        ReadBRecord()
                        ' Every lookup takes the same path. File 3 at record &H40 plus the item
                        ' number gives a pointer, and file 4 at that pointer gives the descriptor.
                        ' Its type byte must match (0 for PPN) and bytes 5-6 give the field's
                        ' position in RecBuf.
                        FileGet(3, NDX1Buf, &H40 + PPNItem, True)
                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 0 Then Err.Raise(vbObjectError + 1110)
                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        PPN = Mid(RecBuf, FactorPosition, 3)
                        ' The three stored PPN bytes are put in reverse order and a null byte is
                        ' appended to make the four bytes the true-integer conversion reads.
                        PPNum = Routines.Convert_String_to_True_Integer(Right(PPN, 1) & Mid(PPN, 2, 1) & Left(PPN, 1) & vbNullChar)
                        ' From here on, errors name the parcel by its PPN number instead of the
                        ' raw key.
                        ErrKey = Mid(Str(PPNum), 2)

72:                     FileGet(3, NDX1Buf, &H40 + LCIItem, True)
                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1105)
                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' Uppercased so the R and C tests ignore case; the value picks cards 3-6
                        ' and which pair of counters is set below.
                        LCI = UCase(Mid(RecBuf, FactorPosition, 1))

74:                     FileGet(3, NDX1Buf, &H40 + MaxSubCardItem, True)
                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)

                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' Type 2 is read and written as two bytes and type 7 as one byte; either
                        ' way the stored count plus one goes back in the same width, e.g. stored 3
                        ' gives NewMaxSubCard 4.
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2              ' first do max sub card       'integer
                                NewMaxSubCard = CShort(Routines.Convert_String_to_Integer(Mid(RecBuf, FactorPosition, 2)) + 1)
                                Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                            Case 7
                                NewMaxSubCard = CShort(Asc(Mid(RecBuf, FactorPosition, 1)) + 1)
                                Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                            Case Else
                                Err.Raise(vbObjectError + 1103)
                        End Select

76:                     FileGet(3, NDX1Buf, &H40 + MaxLandCardItem, True)
                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' The land counter is set to the new value, not incremented, in the width
                        ' its own descriptor type gives.
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2               'changing all land cards   2x2  or card 3 and 4
                                Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                            Case 7
                                Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                            Case Else
                                Err.Raise(vbObjectError + 1104)
                        End Select

80:                     If LCI = "R" Then
                            ' Only LCI R sets the RES and OBY counters; each of these lookups
                            ' checks its own type byte and raises its own code.
                            FileGet(3, NDX1Buf, &H40 + MaxResCardItem, True)
                            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2           ' do res or com cards  2x1, 5 or 6
                                    Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                                Case 7
                                    Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1116)
                            End Select
82:                         FileGet(3, NDX1Buf, &H40 + MaxObyCardItem, True) '  oby
                            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2             'do oby  card 7
                                    Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                                Case 7
                                    Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1117)
                            End Select
84:                     Else                                'Both commercial and residential cards
                            ' Reached for every LCI other than R, blank included, and sets the
                            ' CBLD and COBY counters.
                            FileGet(3, NDX1Buf, &H40 + MaxCbldCardItem, True) ' cbld
                            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2             ' do combination buildings card 8
                                    Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                                Case 7
                                    Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1118)
                            End Select
86:                         FileGet(3, NDX1Buf, &H40 + MaxCobyCardItem, True)  'coby'
                            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2           'do oby  card  9
                                    Mid(RecBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(NewMaxSubCard)
                                Case 7
                                    Mid(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                                Case Else
                                    Err.Raise(vbObjectError + 1119)
                            End Select
                        End If

90:                 Else                       ' Not the 1 Card
                        ' Runs after card 1 in the same loop, so PPN, PPNum and NewMaxSubCard are
                        ' already set while card 1 stays locked.
                        CreateBRecord()
                    End If
                End If
            Next

            '  remove jpeg pictures and sketches if supported
92:         TMP = uv.GetIniFileParm(C, "SYSTEM", "PICTURE_SUPPORT")
            ' Enabled only by YES in any case; called with the parcel's PPN number and the new sub
            ' card number.
            If Not TMP = vbNullString AndAlso UCase(TMP) = "YES" Then
                uv.DeleteJPG("P", PPNum, NewMaxSubCard)
            End If
94:         TMP = uv.GetIniFileParm(C, "SYSTEM", "SKETCH_SUPPORT")
            If Not TMP = vbNullString AndAlso UCase(TMP) = "YES" Then
                uv.DeleteJPG("S", PPNum, NewMaxSubCard)
            End If
            ' CardNum is reset so a Btrieve error in WriteBRecord is reported for card 1. The
            ' update must follow all inserts because UniversDB still holds card 1 open.
            CardNum = 1
            WriteBRecord()

            ' cleanup and end
            FileClose()
            ' On success the new sub card number is returned as digits without Str's leading
            ' space, both in the message and in parameter 8.
            uv.z_IOMsg = Mid(Str(NewMaxSubCard), 2)
            uv.z_cbf_param(8) = uv.z_IOMsg
            uv.Put_Common_Block_File()

        Catch ex As Exception
65000:      Select Case Err.Number - vbObjectError
                ' Subtracting vbObjectError turns each raised code back into 1100-1125. For other
                ' exceptions, Erl gives the last numeric label passed, e.g. 70 for card-1
                ' processing.
                Case 1100 : Msg = "Univers not initialized"
                Case 1101 : Msg = "No key specified"
                Case 1102 : Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1103 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case 1104 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX LAND CARD"
                Case 1105 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LCI"
                Case 1106 : Msg = "MAX SUB CARD item number not found in system initialization file"
                Case 1107 : Msg = "LCI item number not found in system initialization file"
                Case 1108 : Msg = "Key" & Str(ParcelKeyNum) & " is not unique"
                Case 1109 : Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
                Case 1110 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN"
                Case 1111 : Msg = "MAX LAND CARD item number not found in system initialization file"
                Case 1112 : Msg = "MAX RES CARD item number not found in system initialization file"
                Case 1113 : Msg = "MAX OBY CARD item number not found in system initialization file"
                Case 1114 : Msg = "MAX CBLD CARD item number not found in system initialization file"
                Case 1115 : Msg = "MAX COBY CARD item number not found in system initialization file"
                Case 1116 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX RES CARD"
                Case 1117 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX OBY CARD"
                Case 1118 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX CBLD CARD"
                Case 1119 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX COBY CARD"
                Case 1120 : Msg = "PPN_2 item number not found in system ini file for card" & Str(I)
                Case 1121 : Msg = "SERIES_CARD item number not found in system ini file for card" & Str(I)
                Case 1122 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN_2 for card" & Str(CardNum)
                Case 1123 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str(CardNum)
                Case 1124 : Msg = "Wrong UNIVERS version for this module"
                Case 1125 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SEQUENCE_NUMBER for card 2"
                Case Else : Msg = "Exception number " & Err.Number & " in AddRec.exe section " & Erl() & " " & ex.Message
                    My.Application.Log.WriteException(ex, TraceEventType.Error, "AddRec (section " & Erl() & ")")
                    Msg = Msg & " Key(" & ErrKey & ")"
            End Select

            ' log error
            My.Application.Log.WriteEntry("AddRec: " & Msg)
            ' On failure the common block is still written, with the error text in place of the
            ' sub card number.
            uv.z_IOMsg = Msg

            ' end with error
            uv.Put_Common_Block_File()
        End Try
    End Sub

#Region "----------------------SUB ROUTINES:---------------------------------"
    Public Sub ReadBRecord()
        ' Right(Str(100 + CardNum), 2) gives a two-digit card suffix, e.g. card 2 gives 02 and the
        ' file U020NB02.MKD.
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD"
        ' Sized to the card-1 record length so the read has room for the whole record.
        DBuf = StrDup(BRecLen, vbNullChar)
        ' Opening is retried while the constructor reports status 85; any other nonzero status
        ' raises 1102.
        Do
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop While BStat = 85
        If BStat Then Err.Raise(vbObjectError + 1102)
        BOper = 105             'GET EQUAL with lock
        BKey = ParcelKeyValue
        ' Btrieve key numbers are zero-based while ParcelKeyNum is 1-based.
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
        RecBuf = DBuf
    End Sub


    ''' <summary>
    ''' Depends on the handle and lock left by ReadBRecord and on the same key, since the update
    ''' goes to that record; RecBuf carries all the counter changes made in Main.
    ''' </summary>
    Public Sub WriteBRecord()
        BOper = 3 'update
        BKey = ParcelKeyValue               'for the get record
        BKeyNbr = ParcelKeyNum - 1
        DBuf = RecBuf
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
        BStat = UniversDB.Close()
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub

    ''' <summary>
    ''' Opens the current card's file and removes any record already under the new key. It then
    ''' builds a null-filled record with the 6-byte key in front, fills PPN_2, SERIES_CARD and for
    ''' card 2 the sequence field, inserts it and closes the file.
    ''' </summary>
    Public Sub CreateBRecord()
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD"
        Dim db As Btrv
        Do
            db = New Btrv(BFilNam)
            BStat = db.Bstat
        Loop While BStat = 85
        If BStat Then Err.Raise(vbObjectError + 1102)
        DeleteBRecord(db)
        BOper = 2 'insert
        BKey = ParcelKeyValue2
        BKeyNbr = ParcelKeyNum2 - 1
        ' BRecLen2 - 6 keeps the record at the card's length after the 6-byte key.
        Dim NewDBuf As String = ParcelKeyValue2 & StrDup(BRecLen2 - 6, vbNullChar)
        ' Descriptors for each card sit in a 256-entry block: card 3, item 10 reads record 64 +
        ' 512 + 10 = 586.
        FileGet(3, NDX1Buf, &H40 + (256 * (CardNum - 1)) + PPN2Item(CardNum), True) 'sometimes the first is also the first extension factor
        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
        FileGet(4, NDX2Buf, FacRec, True)
        ' PPN_2 must be type 9 and receives PPNum as four bytes.
        If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1122)
        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
        Mid(NewDBuf, FactorPosition, 4) = Routines.Convert_True_Integer_to_String(PPNum)
        FileGet(3, NDX1Buf, &H40 + (256 * (CardNum - 1)) + SeriesCardItem(CardNum), True)
        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
        FileGet(4, NDX2Buf, FacRec, True)
        If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1123)
        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
        ' SERIES_CARD gets byte 5 of the key, which is NewMaxSubCard, stored as a 2-byte integer.
        Mid(NewDBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(CShort(Asc(Mid(ParcelKeyValue2, 5, 1))))
        ' put the card number in the  sequence field for card 2s,  should use values from the ini file   but 2 fields with 2 lengths are not possible 
        'for subsequent updates
        If CardNum = 2 And SeqNoItem > 0 Then
            ' Only for card 2 with SEQUENCE_NUMBER set; the same sub card number goes into this
            ' type-2 field.
            FileGet(3, NDX1Buf, &H40 + (256 * (CardNum - 1)) + SeqNoItem, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1125)
            FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            Mid(NewDBuf, FactorPosition, 2) = Routines.Convert_Integer_to_String(CShort(Asc(Mid(ParcelKeyValue2, 5, 1))))
        End If
        Dbuf2 = NewDBuf
        ' A nonzero status raises 1102 while CardNum still names this card for the message.
        BStat = db.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
        BStat = db.Close
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub

    ''' <summary>
    ''' Reads the record under ParcelKeyValue2 with a lock and, if it exists, deletes it so the
    ''' insert that follows writes a fresh one; a missing record returns without error.
    ''' </summary>
    Public Sub DeleteBRecord(db As Btrv)
        BOper = 105             'Read with lock
        BKey = ParcelKeyValue2
        BKeyNbr = ParcelKeyNum2 - 1
        BStat = db.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
        If BStat = 4 Then Exit Sub 'not there no need to delete
        If BStat Then Err.Raise(vbObjectError + 1102)
        BOper = 4 ' Delete
        ' The delete acts on the record just read, so it must follow that locked read on the same
        ' handle.
        BStat = db.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
        If BStat Then Err.Raise(vbObjectError + 1102)
    End Sub
#End Region

End Module
