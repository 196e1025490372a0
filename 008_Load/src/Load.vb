' Loads one parcel from a set of Btrieve card files and writes each card's factor values as text
' lines to one output file per card, then clears and optionally reloads the picture and sketch
' files. Main reads shared settings through the uv routines object and item numbers from
' SYSTEM.INI, then checks the command-line key, series, LOCK and SKIP options. It reads card 1
' first to get the district value, LCI and maximum subcard, and keys the other cards by that
' district value. Main, ExtractData and ReadBRecord share state through module fields: RecBuf,
' NDX1Buf, NDX2Buf, CrdTyp and index channels 3 and 4, which stay open across the card loop.
' Raised errors become a message that is logged and written back to uv.z_IOMsg before the common
' block is saved.
Imports Ixrolia.Univers.Routines

Module Load
    Private uv As Ixrolia.Univers.Routines = New Ixrolia.Univers.Routines
    ''' <summary>
    ''' Status from uv.PPNLock; -1 makes the lock call repeat, 0 and 1 are handled, and any other
    ''' value raises 1111.
    ''' </summary>
    Private ErrCode As Int32 = 0
    '------------------------------------------------------------------------------------------------------------
    Sub Main()
        Dim LCI = ""
        Dim DistrictValue As String = ""
        Dim SystemIni As String
        Try

            uv.Get_Common_Block_File()
            ' The default file log goes to the Logs folder under the data path, with base name
            ' Load, so the Catch block's WriteException lands there.
            My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
            My.Application.Log.DefaultFileLogWriter.BaseFileName = "Load"
            uv.Issu = "7.6.66.1"
            uv.z_mod = -3

            ' The parcel key value arrives in uv.z_IOMsg and is taken out before anything else.
            ' The field is then cleared so that on a normal exit it carries only LOCKED,
            ' UNAVAILABLE or nothing. ErrKey starts as the raw key for error messages.
            ParcelKeyValue = uv.z_IOMsg : uv.z_IOMsg = "" : ErrKey = ParcelKeyValue
            ' Verify UNIVERS initialization 
5:          Select Case uv.z_1
                ' A z_1 of 0 raises 1100 and -2 raises 1113; any other value lets the load
                ' continue.
                Case 0
                    Err.Raise(vbObjectError + 1100, , , , )
                Case -2
                    Err.Raise(vbObjectError + 1113, , , , )
            End Select

            ' Log systems activity 
            uv.ModuleRevision(6, uv.Issu)
            uv.ActivityUpdate()

            ' Obtain initialization data 
            Secur = uv.z_ver & uv.z_user & "  Univers " : SetNbr = 1
            ' Retrieve the locations of the PPN's and the number of characters that 
            ' will be displayed on the screen on the cards
10:         SystemIni = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(SystemIni, "CARD_1", "PPN")
            ' Only the PPN item has a default (item 1); the other four item numbers are required,
            ' and a missing one raises its own error code.
            If TMP = vbNullString Then PPNItem = 1 Else PPNItem = CInt(Val(TMP))
20:         TMP = uv.GetIniFileParm(SystemIni, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1106, , , , ) Else MaxSubCardItem = CInt(Val(TMP))
30:         TMP = uv.GetIniFileParm(SystemIni, "CARD_1", "LCI")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1107, , , , ) Else LCIItem = CInt(Val(TMP))
31:         TMP = uv.GetIniFileParm(SystemIni, "PROFILE", "PHOTO_INDEX")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1114, , , , ) Else PhotoIndexItem = CInt(Val(TMP))
32:         TMP = uv.GetIniFileParm(SystemIni, "COMP_9", "PARCEL_ID")
            If TMP = vbNullString Then Err.Raise(vbObjectError + 1115, , , , ) Else CompParcelIDItem = CInt(Val(TMP))


            '--------------------------------------------------
34:         If System.IO.File.Exists("UNIVERS.INI") = True Then
                ' A UNIVERS.INI in the current directory takes precedence over the one beside the
                ' executable.
                TMP = uv.GetIniFileParm("UNIVERS.INI", "DEBUG", "PARLIST")
            Else
                TMP = uv.GetIniFileParm(uv.z_exe_path & "UNIVERS.INI", "DEBUG", "PARLIST")
            End If
            ' -1 rather than True is stored because DebugOut tests the value as a Boolean, and any
            ' nonzero value enables logging.
            If UCase(TMP) = "YES" Then DebugMode = -1 Else DebugMode = 0
            DebugOut(DebugMode, "----- Loading parcel (" & ErrKey & ")")
            ' Validate number of command line parameters 
40:         If My.Application.CommandLineArgs.Count < 1 Then Err.Raise(vbObjectError + 1101, , , , )
            ' Obtain command line parameters 
            ParcelKeyNum = CInt(Val(My.Application.CommandLineArgs.Item(0)))
            ' Series card defaults to 1; a nonzero numeric second argument replaces it, so "LOCK"
            ' or "SKIP..." in that position leaves it at 1.
            SeriesCardNum = 1
            Dim LockOption As Int32 = 0, SkipOption As Int32 = 0
            Dim SysBuf As String
            Dim SysRecNum, NdxRecLen, NdxRecNum, ParcelNum As Integer

            ' LOCK and SKIP are only recognised when at least two arguments are present, because
            ' the scan sits inside this test.
            If My.Application.CommandLineArgs.Count >= 2 Then
                If Val(My.Application.CommandLineArgs.Item(1)) <> 0 Then
                    SeriesCardNum = CInt(Val(My.Application.CommandLineArgs.Item(1)))
                End If

                For Each CurArg In My.Application.CommandLineArgs
                    If UCase(CurArg) = "LOCK" Then
                        LockOption = -1
                    End If
                    If UCase(Left(CurArg, 4)) = "SKIP" Then
                        SkipOption = -1
                        ' The text after SKIP is kept as two-character card numbers: SKIP0305
                        ' gives "0305", which excludes cards 3 and 5. "PP" and "SS" pairs suppress
                        ' picture and sketch loading instead.
                        SkipCardData = UCase(Mid(CurArg, 5))
                        ' An empty or odd-length list is rejected so that the pairwise scan in the
                        ' card loop never reads half a pair.
                        If Len(SkipCardData) = 0 Or (Len(SkipCardData) Mod 2) = 1 Then Err.Raise(vbObjectError + 1112, , , , )
                    End If
                Next
            End If
            ' Obtain card data (format, key data, et cetera) 
45:         uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)
            ' Verify existence of items relating to listing information 
            MaxFactors = Asc(Mid(CrdTyp(1), 10, 1)) : If PhotoIndexItem < 0 Or PhotoIndexItem > MaxFactors Then Err.Raise(vbObjectError + 1116, , , , )
            ' Byte 10 of a card image holds that card's factor count. The photo index item must
            ' fall within card 1's count and the composite parcel ID item within card 9's, or
            ' 1116/1117 is raised.
            MaxFactors = Asc(Mid(CrdTyp(9), 10, 1)) : If CompParcelIDItem < 0 Or CompParcelIDItem > MaxFactors Then Err.Raise(vbObjectError + 1117, , , , )
            ' Counts key entries up to the first null. The appended vbNullChar guarantees a match,
            ' so a KeyItm with no null yields its full length.
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1
            ' Validate entered key number 
            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then Err.Raise(vbObjectError + 1109, , , , )
            ' Check for unique and indexed Key 
            If (Asc(Mid(KeyAtr, ParcelKeyNum, 1)) And 1) <> 0 Then Err.Raise(vbObjectError + 1108, , , , )
            ' Open U011NS file to obtain location of the PPN in the key record 
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)
            ' Record 16 of the 4-byte U011NS file supplies the index record length as its first
            ' byte plus 13. A byte of 20 gives 33-byte U020NF records.
            SysBuf = Space(4) : SysRecNum = 16 : FileGet(1, SysBuf, SysRecNum, True) : NdxRecLen = Asc(Left(SysBuf, 1)) + 13
            ' Open U020NF to ultimately obtain the parcel number 
            FileClose(1)
            ' U020NA holds 2-byte pointers into U020NF. Pointer 64+item locates an item, and
            ' ExtractData uses 64+256*(card-1)+factor. Both files stay open until the closing
            ' FileClose().
            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
            NDX1Buf = Space(2)
            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, NdxRecLen)
            NDX2Buf = Space(NdxRecLen)
            ' Loop through all card types
            Dim Proceed As Boolean
50:         For CardNum = 1 To TotTyp

                Proceed = True
                ' Cards 3 and 4 are read only when card 1's LCI is R, and cards 5 and 6 only when
                ' it is C. This works because card 1 is always processed first and sets LCI.
                If CardNum = 3 Or CardNum = 4 Then
                    If LCI <> "R" Then Proceed = False
                End If
                If CardNum = 5 Or CardNum = 6 Then
                    If LCI <> "C" Then Proceed = False
                End If
                ' Exclude any skip cards specified 
                If SkipOption = 0 Then GoTo Processthiscard
                If Proceed = True And CardNum > 1 Then
                    For Ctr As Integer = 1 To Len(SkipCardData) - 1 Step 2
                        ' Val turns a pair such as "05" into 5. Non-numeric pairs like "PP" give 0
                        ' and match no card.
                        If CardNum = Val(Mid(SkipCardData, Ctr, 2)) Then Proceed = False
                    Next
                End If
Processthiscard:

                ' Process the next card if not locked out
52:             If Proceed Then
                    DebugOut(DebugMode, "Processing card" & Str$(CardNum))
                    ' Obtain the locations in the Btrieve key sections of the PPN, max subcard and lci 
                    BRecLen = Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                    If CardNum = 1 Then
                        ' Key 1 values are converted through GetPPNStr. Other keys are null-padded
                        ' to their defined length, so "123" under a 6-byte key becomes "123" plus
                        ' three nulls.
                        If ParcelKeyNum = 1 Then
                            ' random file or end of series key for avail card 
                            ParcelKeyValue = GetPPNStr(Val(ParcelKeyValue))
                        Else
                            ' process parcel key value 
                            ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                            If ParcelKeyLen > Len(ParcelKeyValue) Then

                                ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                            End If
                        End If
                    ElseIf CardNum = 7 Or CardNum = 8 Or CardNum = 9 Then
                        ' Central file composite card key 
                        ParcelKeyNum = 1
                        ' Composite cards 7 to 9 are keyed by set number, the 3-byte district
                        ' value, subcard 1 and the card number. The requested series card is
                        ' ignored for them.
                        ParcelKeyValue = Chr(SetNbr) & DistrictValue & Chr(1) & Chr(CardNum)
                    Else

                        ' From here on key 1 is used; ParcelKeyNum is a module field, so later
                        ' error messages report 1.
                        ParcelKeyNum = 1
                        ParcelKeyValue = Chr(SetNbr) & DistrictValue & Chr(SeriesCardNum) & Chr(CardNum)
                    End If
                    ' end of Btrieve key definition 
                    ' Read the record from the B_file 
54:                 ReadBRecord(CardNum, BRecLen, ParcelKeyNum, ParcelKeyValue, RecBuf, BOper, BStat)
                    ' A nonzero status ends the load with 1102. The catch message includes the
                    ' status, operation and current card, since CardNum is the module field driven
                    ' by the For loop.
                    If BStat <> 0 Then
                        Err.Raise(vbObjectError + 1102, , , , )
                    End If

                    ' Extract the PPN, max subcard and LCI if in card 1 
56:                 If CardNum = 1 Then

                        ' The PPN item's index entry must have type 0 (byte 3 of NDX2Buf). Bytes
                        ' 5-6 give its position in RecBuf, from which the 3-byte district value is
                        ' cut.
                        FileGet(3, NDX1Buf, 64 + PPNItem, True)
                        NdxRecNum = Convert_String_to_Integer(NDX1Buf) : FileGet(4, NDX2Buf, NdxRecNum, True)
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 0 Then Err.Raise(vbObjectError + 1110, , , , )
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        DistrictValue = Mid(RecBuf, FactorPosition, 3)
                        ' Str puts a leading space before positive numbers, so Mid from position 2
                        ' drops it; ErrKey now shows the numeric PPN.
                        ErrKey = Mid(Str(GetPPNbr(DistrictValue)), 2)
                        DebugOut(DebugMode, "...retrieved PPN " + ErrKey)
                        ' Lock the parcel if asked for
58:                     If LockOption <> 0 Then
                            ' PPNLock is called repeatedly while it returns -1. A result of 0
                            ' reports LOCKED and continues. A result of 1 reports UNAVAILABLE and
                            ' jumps past all remaining cards, but picture and sketch handling and
                            ' the common block save still run.
                            Do
60:                             uv.PPNLock(DistrictValue, ErrCode)
                            Loop While ErrCode = -1
                            Select Case ErrCode
                                Case 0 : uv.z_IOMsg = "LOCKED" : GoTo proceed_with_load
                                Case 1 : uv.z_IOMsg = "UNAVAILABLE" : GoTo Stop_Process
                            End Select
                            Err.Raise(vbObjectError + 1111, , , , )
                        End If
proceed_with_load:

                        FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)
                        NdxRecNum = Convert_String_to_Integer(NDX1Buf) : FileGet(4, NDX2Buf, NdxRecNum, True)
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        ' Maximum subcard may be stored as type 2 (two-byte integer) or type 7
                        ' (single byte); any other type raises 1103.
                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                            Case 2 : MaxSubCard = Convert_String_to_Integer(Mid(RecBuf, FactorPosition, 2))
                            Case 7 : MaxSubCard = Asc(Mid(RecBuf, FactorPosition, 1))
                            Case Else : Err.Raise(vbObjectError + 1103, , , , )
                        End Select
                        ' A requested series beyond the parcel's maximum subcard stops the load
                        ' before any card file is written.
                        If SeriesCardNum > MaxSubCard Then Err.Raise(vbObjectError + 1104, , , , )

                        FileGet(3, NDX1Buf, 64 + LCIItem, True)
                        NdxRecNum = Convert_String_to_Integer(NDX1Buf) : FileGet(4, NDX2Buf, NdxRecNum, True)
                        ' LCI must be type 1 (string); only its first character, upper-cased, is
                        ' kept for the card 3-6 test.
                        If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1105, , , , )
                        FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                        LCI = UCase(Mid(RecBuf, FactorPosition, 1))

                    End If

                    ' Process this card by looping through each factor in the card 
                    ExtractData(CardNum)
                End If

            Next CardNum

            ' Put parcel key number back together 
Stop_Process:
62:         ParcelNum = Convert_String_to_True_Integer(Right(DistrictValue, 1) & Mid(DistrictValue, 2, 1) & Left(DistrictValue, 1) & vbNullChar)
            ' ParcelNum, computed just above, reverses the three district bytes and appends a null
            ' before conversion.
            DebugOut(DebugMode, "Start of processing of picture and sketch files")
            Dim FEx As String = ""
            Dim TmpFile As String = ""

            ' Existing picture and sketch files are deleted first, so nothing from an earlier
            ' parcel survives when loading is disabled or suppressed.
            uv.JPGfilenames("P", 0, 0, FEx, TmpFile)

            If System.IO.File.Exists(FEx) Then
                System.IO.File.Delete(FEx)
            End If

            uv.JPGfilenames("S", 0, 0, FEx, TmpFile)
            If System.IO.File.Exists(FEx) Then
                System.IO.File.Delete(FEx)
            End If


            Dim PictureSupport As String = uv.GetIniFileParm(SystemIni, "SYSTEM", "PICTURE_SUPPORT")
            Dim SketchSupport As String = uv.GetIniFileParm(SystemIni, "SYSTEM", "SKETCH_SUPPORT")

            ' Without SKIP, both files load according to the SYSTEM.INI support flags. With SKIP,
            ' a "PP" or "SS" anywhere in the skip data suppresses the matching file.
            If SkipOption = 0 Then

63:             If UCase(PictureSupport) = "YES" Then
                    DebugOut(DebugMode, "Before loading picture file")
                    uv.LoadJPG("P", ParcelNum, SeriesCardNum)
                    DebugOut(DebugMode, "After loading picture file")
                End If

64:             If UCase(SketchSupport) = "YES" Then
                    DebugOut(DebugMode, "Before loading sketch file")
                    uv.LoadJPG("S", ParcelNum, SeriesCardNum)
                    DebugOut(DebugMode, "After loading sketch file")
                End If
            Else
65:             If UCase(PictureSupport) = "YES" AndAlso InStr(SkipCardData, "PP") = 0 Then
                    DebugOut(DebugMode, "Before loading picture file-skip mode")
                    uv.LoadJPG("P", ParcelNum, SeriesCardNum)
                    DebugOut(DebugMode, "After loading picture file-skip mode")
                End If
66:             If UCase(SketchSupport) = "YES" AndAlso InStr(SkipCardData, "SS") = 0 Then
                    DebugOut(DebugMode, "Before loading sketch file-skip mode")
                    uv.LoadJPG("S", ParcelNum, SeriesCardNum)
                    DebugOut(DebugMode, "After loading sketch file-skip mode")
                End If
            End If

70:         FileClose()
80:
82:
84:
86:
88:
90:
92:         DebugOut(DebugMode, "----- Exiting LOAD module")
            ' Saving the common block hands uv.z_IOMsg (LOCKED, UNAVAILABLE or empty) back to the
            ' caller.
            uv.Put_Common_Block_File()

        Catch ex As Exception
65000:
            ' Codes that jump to Add_Date omit the key suffix. 1102, 1104, 1111 and unexpected
            ' exceptions fall through and get "Key(ErrKey)" appended. Unexpected exceptions also
            ' report the numeric section label via Erl().
            Select Case Err.Number - vbObjectError
                Case 1100 : Msg = "Univers not initialized" : GoTo Add_Date
                Case 1101 : Msg = "No key specified" : GoTo Add_Date
                Case 1102 : Msg = "Btrieve error" & Str$(BStat) & " in operation" & Str$(BOper) & " for card" & Str$(CardNum)
                Case 1103 : Msg = "Unexpected data type" & Str$(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD" : GoTo Add_Date
                Case 1104 : Msg = "Series card" & Str$(SeriesCardNum) & " does not exist for this parcel"
                Case 1105 : Msg = "Unexpected data type" & Str$(Asc(Mid(NDX2Buf, 3, 1))) & " for LCI" : GoTo Add_Date
                Case 1106 : Msg = "MAX SUB CARD item number not found in system initialization file" : GoTo Add_Date
                Case 1107 : Msg = "LCI item number not found in system initialization file" : GoTo Add_Date
                Case 1108 : Msg = "Key" & Str$(ParcelKeyNum) & " is not unique" : GoTo Add_Date
                Case 1109 : Msg = "Key" & Str$(ParcelKeyNum) & " is not valid" : GoTo Add_Date
                Case 1110 : Msg = "Unexpected data type" & Str$(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN" : GoTo Add_Date
                Case 1111 : Msg = "Error encountered in PPNLock module"
                Case 1112 : Msg = "Invalid length for skip card data (" & SkipCardData & ")" : GoTo Add_Date
                Case 1113 : Msg = "Wrong UNIVERS version for this module" : GoTo Add_Date
                Case 1114 : Msg = "PHOTO INDEX item number not found in system initialization file" : GoTo Add_Date
                Case 1115 : Msg = "COMP PARCEL ID item number not found in system initialization file" : GoTo Add_Date
                Case 1116 : Msg = "PHOTO INDEX item value" & Str$(PhotoIndexItem) & " is not valid" : GoTo Add_Date
                Case 1117 : Msg = "COMP PARCEL ID item value" & Str$(CompParcelIDItem) & " is not valid" : GoTo Add_Date
                Case Else : Msg = "Exception number " & Err.Number & " in Load, section " & Erl() & " " & ex.Message
            End Select
            Msg = Msg & " " & "Key" & "(" & ErrKey & ")"
Add_Date:
            ' A tab and the current date and time end every message.
            Msg = Msg & vbTab & FormatDateTime(Now, DateFormat.GeneralDate)

            My.Application.Log.WriteException(ex, TraceEventType.Error, Msg)
            ' The message replaces the input key in z_IOMsg, so the caller sees the failure text
            ' after the common block is saved.
            uv.z_IOMsg = Msg
            uv.Put_Common_Block_File()
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Public Sub ExtractData(ByVal CardNum As Integer)
        ' Output name is CARD, the two-digit card number and the network station. Str(107) is "
        ' 107", so card 7 yields CARD07 plus the station. An existing file is overwritten.
        Dim StrDataOut As New IO.StreamWriter("CARD" & Right(Str(100 + CardNum), 2) & uv.NetStation)
        Dim NdxRecNum As Integer
        MaxFactors = Asc(Mid(CrdTyp(CardNum), 10, 1))
        For FactorNum As Integer = 1 To MaxFactors
            ' Each factor's pointer sits in a 256-slot block per card after the first 64 records.
            ' Card 2, factor 5 reads pointer record 325.
            FileGet(3, NDX1Buf, 64 + (256 * (CardNum - 1) + FactorNum), True)
            NdxRecNum = Convert_String_to_Integer(NDX1Buf) : FileGet(4, NDX2Buf, NdxRecNum, True)
            ' In the index record, byte 3 is the factor type, byte 4 its size and bytes 5-6 its
            ' position in RecBuf, the card record last read.
            FactorType = Asc(Mid(NDX2Buf, 3, 1)) : FactorSize = Asc(Mid(NDX2Buf, 4, 1))
            FactorPosition = Convert_String_to_Integer(Mid(NDX2Buf, 5, 2)) : TMP = Mid(RecBuf, FactorPosition, FactorSize)
            Select Case FactorType
                Case 0
                    If CardNum = 1 Then
                        FactorData = Mid(Str(GetPPNbr(TMP)), 2)
                    Else
                        ' Outside card 1, a type 0 factor is six bytes formatted as fixed-width
                        ' digits. Bytes 1, 1234 (as PPN), 1, 7 become "01" "00001234" "001" "07".
                        FactorData = Right(Str(100 + Asc(Left(TMP, 1))), 2) & Right(Str(100000000 + GetPPNbr(Mid(TMP, 2, 3))), 8) & Right(Str(1000 + Asc(Mid(TMP, 5, 1))), 3) & Right(Str(100 + Asc(Mid(TMP, 6, 1))), 2)
                    End If
                ' Strings end at the first null; the appended null lets an unterminated field keep
                ' its full length.
                Case 1 : FactorData = Left(TMP, InStr(TMP & vbNullChar, vbNullChar) - 1)
                Case 2 : FactorData = LTrim(Str(Convert_String_to_Integer(TMP)))
                Case 3 : FactorData = LTrim(Str(Convert_String_to_Single(TMP)))
                Case 4 : FactorData = LTrim(Str(Convert_String_to_Double(TMP)))
                ' Types 5 and 7 are single bytes written as their decimal code without Str's
                ' leading space.
                Case 5, 7 : FactorData = Mid(Str(Asc(TMP)), 2)
                Case 6, 8 : FactorData = "(unsupported factor type)"
                Case 9 : FactorData = LTrim(Str(Convert_String_to_True_Integer(TMP)))
            End Select
            StrDataOut.WriteLine(FactorData)
        Next
        StrDataOut.Close()
    End Sub
    '------------------------------------------------------------------------------------------------------------
    Sub ReadBRecord(ByVal CardNum As Integer, ByVal BRecLen As Integer, ByVal ParcelKeyNum As Integer, ByVal ParcelKeyValue As String, ByRef RecBuf As String, ByRef BOper As Integer, ByRef BStat As Integer)
        ' The card file name is U020NB, the two-digit card number and .MKD, null-terminated. DBuf
        ' is null-filled to the card's record length.
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" & vbNullChar : DBuf = StrDup(BRecLen, vbNullChar)
        Dim BtrvFile As Ixrolia.Univers.Btrv
        ' Construction of the Btrv object is retried for as long as its status is 85.
        Do
            BOper = 0 : BStat = 0 : BKey = BFilNam : BKeyNbr = 0
            BtrvFile = New Ixrolia.Univers.Btrv(BFilNam)
            BStat = BtrvFile.Bstat
        Loop While BStat = 85
        If BStat = 0 Then
            ' The read uses operation 105 with the key value and zero-based key number. On success
            ' the record is copied to RecBuf, and operation 1 follows, whose status becomes BStat.
            BOper = 105 : BKey = ParcelKeyValue : BKeyNbr = ParcelKeyNum - 1
            BStat = BtrvFile.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
            If BStat = 0 Then
                RecBuf = DBuf : BOper = 1
                BStat = BtrvFile.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
            Else
                ' After a failed read, operation 1 is still issued, but its result is discarded so
                ' the read's status is what the caller sees.
                BtrvFile.BtrvCall(1, DBuf, BRecLen, BKey, BKeyNbr)
            End If
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------------------
    Public Sub DebugOut(ByVal DebugMode As Int32, ByVal Msg As String)
        Dim ModuleName As String = "Load"

        Dim StrDataOut As IO.StreamWriter
        Dim LogFName As String

        ' Each message is appended to DEBUG.TXT in the current directory, with the module name
        ' padded to ten characters and a timestamp.
        If DebugMode Then
            LogFName = "DEBUG.TXT"
            StrDataOut = New IO.StreamWriter(LogFName, True)
            StrDataOut.WriteLine(LSet(ModuleName, 10) & FormatDateTime(Now, DateFormat.GeneralDate) & "  " & Msg)
            StrDataOut.Close()
        End If
    End Sub

    Private TMP As String               ' Temporary variable 
    ''' <summary>
    ''' Card images from uv.GetCrd, indexed by card number. Bytes 1-2 hold the record length and
    ''' byte 10 the factor count.
    ''' </summary>
    Private CrdTyp(50) As String        ' Holds image of CARD 
    Private ErrKey As String
    Private PPNItem As Integer          ' PPN item for HPAR file
    Private LCIItem As Integer          ' LCI item for HPAR file
    Private PhotoIndexItem As Integer   ' Photo index item is in profile card and is required to get photo associated with this parcel from photoindex
    Private CompParcelIDItem As Integer ' Composite parcel ID is required to link parcel to measure and list record
    Private SeriesCardNum As Integer    ' Card # for requested subsidiary 
    Private SkipCardData As String      ' List of card types that should NOT be extracted when loading  
    Private Secur As String
    Private SetNbr As Integer
    Private KeyItm As String ' Btrieve key information 
    Private KeyLen As String
    Private KeyAtr As String
    Private TotTyp As Integer
    '== End EXAMINE_U.VB declarations. ====== 

    '== Begin SECURITY.DAT declarations. ======
    Private Msg As String        ' Error message 
    Private SecErr As Integer    ' Security error 
    '== End SECURITY.DAT declarations.

    Private ParcelKeyValue As String      ' Value associated with parcel key 
    Private ParcelKeyLen As Integer       ' Length of the parcel key 
    Private ParcelKeyNum As Integer
    '== Begin Btrieve declarations. ======
    Private MaxSubCard As Integer            ' Maximum number of subcards
    Private MaxSubCardItem As Integer        ' Max sub card item
    Private MaxKeyNum As Integer             ' Input key number and maximum key number
    Private MaxFactors As Integer            ' Count variable

    Private FacRecLen As Integer          ' Length of factor record in a card 
    Private FactorSize As Integer
    Private FactorType As Integer
    Private FactorPosition As Integer
    Private FactorData As String

    ''' <summary>
    ''' NDX1Buf holds a 2-byte U020NA pointer and NDX2Buf a U020NF index record; both are reused for
    ''' every item and factor lookup.
    ''' </summary>
    Private NDX1Buf As String
    Private NDX2Buf As String
    ''' <summary>
    ''' Module-level so the Catch block can report which card was being read when a Btrieve error
    ''' was raised.
    ''' </summary>
    Private CardNum As Integer
    Private BFilNam As String             ' Name of last file to be read or written 

    Private BRecLen As Integer            ' Length of record 
    Private BStat As Integer              ' Btrieve status code 
    Private BOper As Integer
    Private BKey As String

    Private BKeyNbr As Integer
    ''' <summary>
    ''' Record of the card currently being processed; Main cuts district, subcard and LCI values
    ''' from it and ExtractData cuts every factor.
    ''' </summary>
    Private RecBuf As String
    Private DBuf As String

    Private DebugMode As Int32

End Module
