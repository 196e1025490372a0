' Adds one new parcel. It reads item numbers from SYSTEM.INI and reads a per-station input file
' holding an LCI letter and up to seven unique-key values. It reserves the next parcel number
' (PPN) in the U011NS system file, then inserts one null-filled record for each applicable card
' type into the U020NBnn Btrieve files. Each field is placed through two random-access files:
' U020NA maps an item number to a factor record, and U020NF gives that factor's data type (byte 3)
' and start position (bytes 5-6) in the card record. GetHighPPN and CreateBRecord take their file,
' key, length and buffer from module-level fields that Main sets first. The result goes back
' through the common block file: the new PPN on success, a message on failure.
Imports Ixrolia.Univers
Imports Ixrolia.Univers.Routines
Imports System.IO

Module AddPar

    '	  MODULE      :    AddPar.vb
    '	  SYSTEM      :    Univers V 2.0
    '	  DATE        :    9/17/1999

    '	 PURPOSE: THIS MODULE IS CALLED TO ADD A PARCEL TO THE DATABASE.
    '	          THE ADDITIONS DATA FILE IS READ, AND CARD_1 IS CREATED
    '	          WITH THE PPN_1 AND LCI ITEMS. THE PPN_2 (U020NF22) ITEM
    '	          IS UPDATED WITH THE PPN_1 FROM FILE U011NS64. THE 
    '	          SERIES_CARD (U020NF21) ITEM IS UPDATED WITH A VALUE OF 1,
    '	          INDICATING A NEW PARCEL HAS BEEN ADDED TO THIS CARD.
    '	          THE LAST_UPDATE_TIMESTAMP (U020NF23) ITEM IS UPDATED WITH
    '	          TODAY'S DATE. FOR CARD_1 (U020NF01), THE MAX_SUB_CARD,
    '	          MAX_LAND_CARD, MAX_RES_CARD, MAX_OBY_CARD, MAX_CBLD_CARD,
    '	          MAX_COBY_CARD ITEMS ARE UPDATED WITH VALUES OF 1.

    Dim UniversDB As Btrv
    ''' <summary>
    ''' Shared routine object holding the common block fields (paths, version, user, parameters).
    ''' Main loads it first and writes it back at the end, and every file name in this module is
    ''' built from it.
    ''' </summary>
    Public uv As New Ixrolia.Univers.Routines


    Dim ErrCode As Integer = 0
    Dim I As Integer, TMP, TMPNEW As String
    Dim LCI As String = ""
    Dim DebugMode As Integer

    Dim ErrKey As String
    Dim PPN As String = ""
    ''' <summary>
    ''' INI item numbers. Each becomes an index record number: 64 + item for card 1, or 64 + 256 *
    ''' (card - 1) + item for other cards. A SeqNoItem of 0 means no sequence number is written.
    ''' </summary>
    Dim PPNItem, PPNum, LCIItem, SeqNoItem, LastUpdateItem As Integer
    Dim MaxPPN, LastPPN As Integer
    Dim LastPPNStr As String
    Dim EndPPN As Integer
    Dim NxtPPN As String
    Dim Secur As String
    Dim SetNbr As Integer
    Dim KeyItm As String
    Dim KeyLen As String
    Dim KeyAtr As String
    Dim UniqueKeys(8) As String
    Dim TotTyp As Integer
    Dim Msg As String
    Dim SecErr As Integer
    Dim ParcelKeyValue, ParcelKeyValue2 As String
    Dim ParcelKeyLen, ParcelKeyNum, ParcelKeyNum2 As Integer
    ''' <summary>
    ''' Per-card-type descriptors filled by GetCrd; only the first two bytes are used here, as the
    ''' card's record length.
    ''' </summary>
    Dim CrdTyp(50) As String
    ''' <summary>
    ''' Item numbers indexed by card number; SeriesCardItem(1) is set to 0 because card 1 has no
    ''' series card item.
    ''' </summary>
    Dim PPN2Item(50), SeriesCardItem(50) As Object
    Dim NewMaxSubCard, MaxSubCard As Integer
    Dim MaxSubCardItem, MaxLandCardItem, MaxResCardItem As Integer
    Dim MaxObyCardItem, MaxCbldCardItem, MaxCobyCardItem As Integer
    Dim MaxKeyNum, MaxFactors As Integer
    Dim FacRec, FacRecLen As Integer
    Dim FactorSize, FactorType, FactorPosition As Integer
    ''' <summary>
    ''' NDX1Buf is a 2-byte U020NA record holding a factor record number; NDX2Buf is one U020NF
    ''' factor record, sized from system record 16.
    ''' </summary>
    Dim FactorData, NDX1Buf, NDX2Buf As String
    Dim CardNum As Integer

    Dim BFilNam As String
    ''' <summary>
    ''' Status, operation and record length of the latest Btrieve call; BStat and BOper feed error
    ''' message 1102.
    ''' </summary>
    Dim BRecLen, BRecLen2, BStat, BOper As Integer
    Dim BKey As String
    Dim BKeyNbr As Integer
    ''' <summary>
    ''' RecBuf is the card record built by Main; CreateBRecord copies it into DBuf for the insert.
    ''' </summary>
    Dim RecBuf, DBuf, Dbuf2 As String

    Public Sub Main()

        Try

            ' The common block must be loaded before z_1, the paths and NetStation are read below.
            uv.Get_Common_Block_File()
            uv.Issu = "7.6.66.0"
            uv.z_mod = -6
            uv.z_IOMsg = ""

5:
            '  check for errors that should be returned to VB6
            If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100)
            If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1128)

            uv.ModuleRevision(1, uv.Issu)

            ' Secur is the version-and-user tag passed to GetCrd.
            Secur = uv.z_ver & uv.z_user & "  Univers "

            ' SetNbr is fixed at 1 here and becomes the leading byte of every key for cards 2 and
            ' up.
            SetNbr = 1

20:
            ' SYSTEM.INI sits in the executable folder. Each missing CARD_1 entry raises its own
            ' code, so the message names the item.
            Dim AddParIni As String = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_LAND_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1111) Else MaxLandCardItem = Val(TMP)

21:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_RES_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1112) Else MaxResCardItem = Val(TMP)

22:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_OBY_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1113) Else MaxObyCardItem = Val(TMP)

23:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_CBLD_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1114) Else MaxCbldCardItem = Val(TMP)

24:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_COBY_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1115) Else MaxCobyCardItem = Val(TMP)

25:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1106) Else MaxSubCardItem = Val(TMP)

30:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "LCI")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1107) Else LCIItem = Val(TMP)

35:
            TMP = uv.GetIniFileParm(AddParIni, "CARD_1", "LAST_UPDATE")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1110) Else LastUpdateItem = Val(TMP)


37:
            ' GetCrd fills the per-key layout strings (KeyItm, KeyLen, KeyAtr, one byte per key),
            ' the card type count TotTyp and the CrdTyp descriptors used for the rest of the run.
            uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)

38:
            For I = 1 To TotTyp
                ' Mid(Str(I), 2) drops the leading space Str gives a positive number, so I = 3
                ' reads section CARD_3. PPN_2 is required for every card type, card 1 included.
                TMP = uv.GetIniFileParm(AddParIni, "CARD_" & Mid(Str(I), 2), "PPN_2")
                If TMP = vbNullString Then Err.Raise(vbObjectError + 1124) Else PPN2Item(I) = Val(TMP)
            Next I

39:
            SeriesCardItem(1) = 0
            For I = 2 To TotTyp
                TMP = uv.GetIniFileParm(AddParIni, "CARD_" & Mid(Str(I), 2), "SERIES_CARD")
                If TMP = vbNullString Then Err.Raise(vbObjectError + 1125) Else SeriesCardItem(I) = Val(TMP)
            Next I

            ' SEQUENCE_NUMBER is optional. When it is absent, SeqNoItem stays 0 and the card 2
            ' sequence number step is skipped.
            TMP = uv.GetIniFileParm(AddParIni, "CARD_2", "SEQUENCE_NUMBER")
            If TMP = vbNullString Then
                SeqNoItem = 0
            Else
                SeqNoItem = Val(TMP)
            End If

40:
            '   In VB.net, the StreamReader class is used to read text files.
            '   Here, the file "ADDPAR" is opened for input using a StreamReader object.
            If Len(Dir("ADDPAR" & uv.NetStation)) = 0 Then Err.Raise(vbObjectError + 1120)

42:
            Dim BatchFile As New StreamReader("ADDPAR" & uv.NetStation)
            For I = 1 To 8
                If BatchFile.EndOfStream Then Err.Raise(vbObjectError + 1101)
                If I = 1 Then
                    LCI = BatchFile.ReadLine()
                    LCI = UCase(LTrim(RTrim(LCI)))
                    If LCI <> "R" And LCI <> "C" Then Err.Raise(vbObjectError + 1108)
                Else
                    UniqueKeys(I) = BatchFile.ReadLine()
                End If
            Next I
            BatchFile.Close()

50:
            ' The key count is the length of KeyItm up to its first null byte; appending a null
            ' guarantees InStr finds one, so KeyItm "ABC" with no null gives 3. Key 1 is the PPN
            ' itself and is skipped.
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1
            For I = 2 To MaxKeyNum
                ' A key whose attribute byte has bit 0 clear must have a value in the input file;
                ' keys with bit 0 set may be blank.
                If (Asc(Mid(KeyAtr, I, 1)) And 1) = 0 Then
                    If UniqueKeys(I) = "" Then Err.Raise(vbObjectError + 1121)
                End If
            Next I

55:
            ' U011NS is opened with 4-byte records for GetSys and PutSys. The first byte of record
            ' 16 plus 13 is the U020NF record length.
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
            Dim SysRec As String = Space(4)
            Dim SysRecNum As Integer = 16
            Call GetSys(SysRecNum, SysRec)
            Dim FactorRecLen As Integer = Asc(Left(SysRec, 1)) + 13
            ' U020NA holds the 2-byte index records and U020NF the factor records. Both are opened
            ' read-only and stay open until the card loop ends.
            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, FactorRecLen)
            NDX2Buf = Space(FactorRecLen)
60:
            ' Label 60 is the retry point for PPN reservation. The first three bytes of record 11
            ' are the maximum PPN, stored most significant first; they are reversed and padded
            ' with a null byte before conversion.
            SysRecNum = 11
            Call GetSys(SysRecNum, SysRec)
            MaxPPN = Convert_String_to_True_Integer(Mid(SysRec, 3, 1) & Mid(SysRec, 2, 1) & Left(SysRec, 1) & vbNullChar)

65:
            SysRecNum = 12
            Call GetSys(SysRecNum, SysRec)
            ' TempTMP keeps record 12 as read, and PutSys receives it alongside the updated copy.
            Dim TempTMP As String = SysRec
            LastPPNStr = Mid(SysRec, 1, 3)
            LastPPN = Convert_String_to_True_Integer(Right(LastPPNStr, 1) & Mid(LastPPNStr, 2, 1) & Left(LastPPNStr, 1) & vbNullChar)
            ' This stops the run before the last PPN reaches the maximum, so the increment below
            ' has room.
            If LastPPN >= MaxPPN Then Err.Raise(vbObjectError + 1123)

67:
            ' GetHighPPN sets EndPPN to the highest PPN among existing card 1 keys. A stored last
            ' PPN below it would make the next number one that may already exist, so the run stops
            ' with 1129.
            GetHighPPN()
            If LastPPN < EndPPN Then Err.Raise(vbObjectError + 1129)

70:
            '   Increment the next available PPN number.
            '   First, determine the value for IncPos
            NxtPPN = LastPPNStr
            ' Adds 1 to the three-byte PPN. Byte 3 is the least significant, and a 255 byte
            ' becomes null and carries into the byte to its left: bytes 00 00 FF become 00 01 00.
            For IncPos As Integer = 3 To 1 Step -1
                If Mid(NxtPPN, IncPos, 1) < Chr(255) Then
                    Mid(NxtPPN, IncPos, 1) = Chr(Asc(Mid(NxtPPN, IncPos, 1)) + 1)
                    Exit For
                Else
                    Mid(NxtPPN, IncPos, 1) = vbNullChar
                End If
            Next IncPos
            PPN = NxtPPN
            PPNum = Convert_String_to_True_Integer(Right(PPN, 1) & Mid(PPN, 2, 1) & Left(PPN, 1) & vbNullChar)
            ' ErrKey is the decimal PPN without Str's leading space; it is appended to Btrieve and
            ' unexpected error messages.
            ErrKey = Mid(Str(PPNum), 2)
            '   Now update the PPN number in the system file
            Mid(SysRec, 1, 3) = PPN
            ' A True result from PutSys sends control back to label 60, which rereads both system
            ' records and picks a new PPN. Only a False result lets the run continue with this
            ' PPN.
            Dim putresult As Boolean = PutAndGetSys.PutSys(SysRecNum, TempTMP, SysRec, uv.lsn)
            If putresult = True Then GoTo 60
            ' U011NS is closed once the PPN is reserved; files 3 and 4 stay open for the card
            ' loop.
            FileClose(1)

100:
            ' Cards are inserted from the highest card type down. The card 1 record is therefore
            ' written only after every other applicable card has been inserted without error.
            For CardIdx As Integer = TotTyp To 1 Step -1
                CardNum = CardIdx
                Dim TypeOK As Boolean = True
                ' Cards 3 and 4 are written only for LCI R, and cards 5 and 6 only for LCI C; all
                ' other card numbers are written.
                If (CardNum = 3 Or CardNum = 4) AndAlso LCI <> "R" Then TypeOK = False
                If (CardNum = 5 Or CardNum = 6) AndAlso LCI <> "C" Then TypeOK = False
110:
                If TypeOK Then
                    BRecLen = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                    ' Key number 1 is the parcel key for every card; CreateBRecord subtracts one
                    ' to get Btrieve key path 0.
                    ParcelKeyNum = 1
120:
                    If CardNum = 1 Then
                        '                       This is card 1
                        ParcelKeyValue = PPN
                        ' The card 1 key is just the 3-byte PPN at the start of the record; the
                        ' rest is null-filled.
                        RecBuf = ParcelKeyValue & StrDup(BRecLen - 3, vbNullChar)
130:
                        '                       Initialize the values in record buffer that those in -UniqueKeys-
                        For I = 2 To MaxKeyNum
                            ' Same required-key test as the input check, so each key written here
                            ' has a value. Every field below uses this lookup chain: index record
                            ' 64 + item in U020NA gives the factor record, whose byte 3 is the
                            ' data type and bytes 5-6 the start position in RecBuf.
                            If (Asc(Mid(KeyAtr, I, 1)) And 1) = 0 Then
                                Dim KeyItemNum As Integer = Asc(Mid(KeyItm, I, 1))
                                FileGet(3, NDX1Buf, 64 + KeyItemNum, True)
                                FacRec = Convert_String_to_Integer(NDX1Buf)
                                FileGet(4, NDX2Buf, FacRec, True)
                                ' Unique keys must be type 1.
                                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1109)
                                FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                Dim KeySize As Integer = Asc(Mid(KeyLen, I, 1))
                                ' Short values are padded with nulls to the key size. The Mid
                                ' statement writes at most KeySize characters, so longer values
                                ' are cut off.
                                If KeySize > Len(UniqueKeys(I)) Then UniqueKeys(I) = UniqueKeys(I) & StrDup(KeySize - Len(UniqueKeys(I)), vbNullChar)
                                Mid(RecBuf, FactorPosition, KeySize) = UniqueKeys(I)
                            End If
                        Next I
135:
                        '                       Get the size of the PPN number and the start of the data portion
                        '                       and update factor data
                        FileGet(3, NDX1Buf, 64 + PPN2Item(1), True)           '  PPN number in Pre Gen Info card
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        ' PPN_2 must be type 9 and receives the 4-byte integer form of PPNum.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1126)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        Mid(RecBuf, FactorPosition, 4) = Convert_True_Integer_to_String(PPNum)
140:
                        FileGet(3, NDX1Buf, 64 + LastUpdateItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 4                                 '  real
                                ' DateString is MM-dd-yyyy, so its parts are reordered to
                                ' yyyyMMdd, converted with Val and stored as an 8-byte double.
                                ' Only type 4 is accepted.
                                TMPNEW = Right(DateString, 4) & Left(DateString, 2) & Mid(DateString, 4, 2)
                                Mid(RecBuf, FactorPosition, 8) = Convert_Double_to_String(Val(TMPNEW))
                            Case Else
                                Err.Raise(vbObjectError + 1122)
                        End Select
150:


                        FileGet(3, NDX1Buf, 64 + LCIItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1105)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' LCI must be type 1 and takes a single byte, R or C.
                        Mid(RecBuf, FactorPosition, 1) = LCI

160:
                        FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' Each max card count is set to 1: a 2-byte integer for type 2, a single
                        ' byte for type 7. Any other type raises that item's own error code.
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2                                 '  integer
                                Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                            Case 7                                 '  single byte numeric
                                Mid(RecBuf, FactorPosition, 1) = Chr(1)
                            Case Else
                                Err.Raise(vbObjectError + 1103)
                        End Select

170:
                        FileGet(3, NDX1Buf, 64 + MaxLandCardItem, True)
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2                                 '  integer
                                Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                            Case 7                                 '  single byte numeric
                                Mid(RecBuf, FactorPosition, 1) = Chr(1)
                            Case Else
                                Err.Raise(vbObjectError + 1104)
                        End Select
180:
                        ' LCI R sets the RES and OBY counts; otherwise, meaning C, the CBLD and
                        ' COBY counts are set.
                        If LCI = "R" Then
                            FileGet(3, NDX1Buf, 64 + MaxResCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2                                 '  integer
                                    Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                                Case 7                                 '  single byte numeric
                                    Mid(RecBuf, FactorPosition, 1) = Chr(1)
                                Case Else
                                    Err.Raise(vbObjectError + 1116)
                            End Select
190:
                            FileGet(3, NDX1Buf, 64 + MaxObyCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2                                 '  integer
                                    Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                                Case 7                                 '  single byte numeric
                                    Mid(RecBuf, FactorPosition, 1) = Chr(1)
                                Case Else
                                    Err.Raise(vbObjectError + 1117)
                            End Select
200:
                        Else
                            FileGet(3, NDX1Buf, 64 + MaxCbldCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2                                 '  integer
                                    Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                                Case 7                                 '  single byte numeric
                                    Mid(RecBuf, FactorPosition, 1) = Chr(1)
                                Case Else
                                    Err.Raise(vbObjectError + 1118)
                            End Select
210:
                            FileGet(3, NDX1Buf, 64 + MaxCobyCardItem, True)
                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Select Case Asc(Mid(NDX2Buf, 3, 1))
                                Case 2                                 '  integer
                                    Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                                Case 7                                 '  single byte numeric
                                    Mid(RecBuf, FactorPosition, 1) = Chr(1)
                                Case Else
                                    Err.Raise(vbObjectError + 1119)
                            End Select
                        End If
                        ' Inserts the finished card 1 record; CardNum, ParcelKeyValue,
                        ' ParcelKeyNum, BRecLen and RecBuf must all be set before this call.
                        CreateBRecord()
220:
                    Else
                        '                       This is Pre Gen Info and successive cards
                        '                       First, create the ParcelKeyValue based on the CardNum and PPN number
                        ParcelKeyValue = Chr(SetNbr) & PPN & Chr(1S) & Chr(CardNum)
                        ' Other cards use a 6-byte key: set number, the 3-byte PPN, a byte of 1,
                        ' and the card number. For card 3 and PPN bytes 00 01 00, that is 01 00 01
                        ' 00 01 03. The record starts with the key and is null-filled to BRecLen.
                        RecBuf = ParcelKeyValue & StrDup(BRecLen - 6, vbNullChar)
222:
                        '                       Now you have to update factor data
                        '                       Get the size of the PPN number and the start of the data portion
                        '                       from U020 and update the item data
                        FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + PPN2Item(CardNum), True)           '  PPN number in Pre Gen Info card

                        ' Index records for card n start at 64 + 256 * (n - 1), so item 10 on card
                        ' 3 is index record 586.
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1126)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' The type 9 PPN_2 field gets the 4-byte PPN, as on card 1.
                        Mid(RecBuf, FactorPosition, 4) = Convert_True_Integer_to_String(PPNum)
224:
                        FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + SeriesCardItem(CardNum), True)           '  Series Card in successive cards
                        FacRec = Convert_String_to_Integer(NDX1Buf)
                        FileGet(4, NDX2Buf, FacRec, True)
                        ' SERIES_CARD must be type 2 and is set to integer 1.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1127)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                        '                       Now check if card 2 and if so update the sequence number.
                        If CardNum = 2 And SeqNoItem > 0 Then
225:
                            ' Only card 2, and only with a configured SEQUENCE_NUMBER item, gets a
                            ' type 2 sequence number of 1.
                            FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + SeqNoItem, True)           '  Sequence number in successive cards

                            FacRec = Convert_String_to_Integer(NDX1Buf)
                            FileGet(4, NDX2Buf, FacRec, True)
                            If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1130)
                            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                            Mid(RecBuf, FactorPosition, 2) = Convert_Integer_to_String(1S)
                        End If

                        ' Inserts this card's record into its own U020NBnn file.
                        CreateBRecord()
                    End If
                End If
            Next

226:
            ' When PICTURE_SUPPORT (or SKETCH_SUPPORT below) is YES in any letter case, DeleteJPG
            ' is called with P (or S) and the new PPN; a missing entry skips the call.
            TMP = uv.GetIniFileParm(AddParIni, "SYSTEM", "PICTURE_SUPPORT")
            If TMP <> vbNullString Then
                If UCase(TMP) = "YES" Then
                    uv.DeleteJPG("P", PPNum, 1)
                End If
            End If

228:
            TMP = uv.GetIniFileParm(AddParIni, "SYSTEM", "SKETCH_SUPPORT")
            If TMP <> vbNullString Then
                If UCase(TMP) = "YES" Then
                    uv.DeleteJPG("S", PPNum, 1)
                End If
            End If

            'close all open files and delete the temp file
            FileClose()

230:
            ' The input file is deleted only on success; the error path leaves it in place.
            System.IO.File.Delete("ADDPAR" & uv.NetStation)

            '  normal end
            uv.z_IOMsg = Mid(Str(PPNum), 2)
            ' The new PPN in decimal goes to both z_IOMsg and common block parameter 8 for the
            ' caller.
            uv.z_cbf_param(8) = uv.z_IOMsg

            Call uv.Put_Common_Block_File()

        Catch exEx As Exception
65000:
            ' Codes raised above map to fixed messages. These read I, CardNum, NDX2Buf, BStat,
            ' BOper, MaxPPN, LastPPN and EndPPN as they stood when the error was raised. Any other
            ' exception is logged in full with Erl, the last numbered section label reached.
            Select Case Err.Number - vbObjectError
                Case 1100
                    Msg = "Univers not initialized"
                Case 1101
                    Msg = "Out of data in line" & Str(I) & " of the input data file"
                Case 1102
                    Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1103
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case 1104
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX LAND CARD"
                Case 1105
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LCI"
                Case 1106
                    Msg = "MAX SUB CARD item number not found in system initialization file"
                Case 1107
                    Msg = "LCI item number not found in system initialization file"
                Case 1108
                    Msg = "LCI must be R or C"
                Case 1109
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for unique key" & Str(I)
                Case 1110
                    Msg = "LAST UPDATE item number not found in system initialization file"
                Case 1111
                    Msg = "MAX LAND CARD item number not found in system initialization file"
                Case 1112
                    Msg = "MAX RES CARD item number not found in system initialization file"
                Case 1113
                    Msg = "MAX OBY CARD item number not found in system initialization file"
                Case 1114
                    Msg = "MAX CBLD CARD item number not found in system initialization file"
                Case 1115
                    Msg = "MAX COBY CARD item number not found in system initialization file"
                Case 1116
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX RES CARD"
                Case 1117
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX OBY CARD"
                Case 1118
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX CBLD CARD"
                Case 1119
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX COBY CARD"
                Case 1120
                    Msg = "Input data file not found"
                Case 1121
                    Msg = "Value for unique key" & Str(I) & " is missing from input data file"
                Case 1122
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LAST UPDATE"
                Case 1123
                    Msg = "Maximum PPN value (" & Mid(Str(MaxPPN), 2) & ") exceeded"
                Case 1124
                    Msg = "PPN_2 item number not found in system ini file for card" & Str(I)
                Case 1125
                    Msg = "SERIES_CARD item number not found in system ini file for card" & Str(I)
                Case 1126
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN_2 for card" & Str(CardNum)
                Case 1127
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str(CardNum)
                Case 1128
                    Msg = "Wrong UNIVERS version for this module"
                Case 1129
                    Msg = "Last PPN (" & LTrim(Str(LastPPN)) & ") is less than the actual highest PPN (" & LTrim(Str(EndPPN)) & ")"
                Case 1130
                    Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SEQUENCE_NUMBER for card 2"
                Case Else
                    Msg = "Exception number " & Err.Number & " in AddPar.exe section " & Erl() & " " & exEx.Message
                    My.Application.Log.WriteException(exEx, TraceEventType.Error, "AddPar (section " & Erl() & ")")
                    Msg = Msg & " Key(" & ErrKey & ")"
            End Select

            ' normal error end
            My.Application.Log.WriteEntry("AddPar: " & Msg)

            'close all open files
            FileClose()

            ' On failure z_IOMsg carries the message instead of a PPN; z_cbf_param(8) is not set
            ' on this path.
            uv.z_IOMsg = Msg
            Call uv.Put_Common_Block_File()

        End Try

    End Sub

    '   Determine the highest existing PPN number in the U020NCxx file
    Public Sub GetHighPPN()
        CardNum = 1
        BRecLen = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
        ParcelKeyNum = 1
        '   The parcel key value consists only of a 3 byte PPN number (ParcelKeyNum=1).
        ParcelKeyValue = StrDup(3, vbNullChar)
        ' For card 1, Right(Str(101), 2) gives 01, so the file is U020NB01.MKD.
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD"
        Do
            ' Status 85 on open loops straight back and tries again; any other nonzero status
            ' raises 1102.
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop While BStat = 85
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
        ' Operation 63 is Btrieve Get Last plus the key-only bias of 50; it returns the highest
        ' key on key path 0 in BKey without reading a record. BKeyNbr turns the 1-based
        ' ParcelKeyNum into that 0-based path.
        BOper = 63
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
        ' Card 1 keys are the bare 3-byte PPN, so the first three bytes of the returned key give
        ' the highest PPN in use.
        EndPPN = GetPPNbr(Mid(BKey, 1, 3))
        BStat = UniversDB.Close
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
    End Sub
    ''' <summary>
    ''' Inserts RecBuf as one record into the U020NBnn.MKD file for the current CardNum; card 3
    ''' gives Right(" 103", 2) = 03 and file U020NB03.MKD. Length, key and key number come from
    ''' BRecLen, ParcelKeyValue and ParcelKeyNum, which Main sets first.
    ''' </summary>
    Public Sub CreateBRecord()
        '                               Put the I/O in a loop to wait while the file is locked
        '                               SetNbr is a separate byte to ensure that set 4 parcels come before set 5
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD"
        Do
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop While BStat = 85
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
        ' Operation 2 is the Btrieve insert. Any nonzero status raises 1102, reported with BStat,
        ' BOper, CardNum and ErrKey.
        BOper = 2
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        DBuf = RecBuf
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
        ' The file is opened and closed for each insert, so no handle is held between cards.
        BStat = UniversDB.Close
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
    End Sub
    '                               End of CreateBRecord

End Module
