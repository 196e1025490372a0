' Toggles a parcel's LCI flag between "R" and "C" in the card files and rebuilds the dependent
' cards to match. Main takes the incoming key from the shared common block, loads item numbers
' from SYSTEM.INI and card layouts through uv.GetCrd, and reads the main card (card 1) with
' ReadBRecord. It then edits the LCI and max card factors in RecBuf and walks cards 2 to 6,
' calling DeleteBRecord and CreateBRecord. Those helpers read module fields (PPN, PPNum, LCI,
' MaxSubCard, ParcelKeyValue2, index files 3 and 4) that are set while card 1 is handled, so card
' 1 must come first. The main card stays open until WriteBRecord stores it, and the new LCI or an
' error message goes back through uv.z_IOMsg.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Ixrolia.Univers
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices

Module ChgLCI

    ' This module will change a parcel from commercial to residential or vice versa.  

    Dim uv As New Ixrolia.Univers.Routines

    ''' <summary>
    ''' Handle to the main card file. ReadBRecord opens it and WriteBRecord writes and closes it, so
    ''' it stays open across the whole card loop.
    ''' </summary>
    Dim UniversDB As Ixrolia.Univers.Btrv

    Dim ErrCode As Integer = 0
    Dim I As Integer
    Dim TMP As String
    Dim LCI As String = ""
    Dim PPN As String = ""
    ''' <summary>
    ''' Key shown in error messages. It starts as the incoming key and is replaced by the decimal
    ''' PPN once the main card has been read.
    ''' </summary>
    Dim ErrKey As String
    ''' <summary>
    ''' PPNItem, LCIItem and the Max...CardItem fields are INIT record item numbers from SYSTEM.INI.
    ''' Each one selects record 64 + item in index file 3.
    ''' </summary>
    Dim PPNItem As Integer
    Dim PPNum As Integer
    Dim LCIItem As Integer
    ''' <summary>
    ''' Series number reported with Btrieve errors (error 1102). Zero means no series step was
    ''' active.
    ''' </summary>
    Dim SC As Integer
    Dim NewLCI As String
    Dim Secur As String
    ''' <summary>
    ''' First byte of every sub card key built in Main.
    ''' </summary>
    Dim SetNbr As Integer
    ''' <summary>
    ''' KeyItm, KeyLen and KeyAtr are filled by uv.GetCrd and hold one character per key, read at
    ''' position ParcelKeyNum.
    ''' </summary>
    Dim KeyItm As String
    Dim KeyLen As String
    Dim KeyAtr As String
    Dim TotTyp As Integer
    ''' <summary>
    ''' Indexed by card number. The first two characters of each entry give that card's record
    ''' length.
    ''' </summary>
    Dim CrdTyp(50) As String
    Dim Msg As String
    Dim SecErr As Integer
    ''' <summary>
    ''' PPN2Item and SeriesCardItem are indexed by card number 1 to TotTyp, so TotTyp must stay
    ''' within the array bound of 50.
    ''' </summary>
    Dim PPN2Item(50)
    Dim SeriesCardItem(50)
    Dim IncomingKeyValue As String
    Dim ParcelKeyValue As String
    ''' <summary>
    ''' Key of the sub card being deleted or created: set byte, three PPN bytes, series byte, card
    ''' byte.
    ''' </summary>
    Dim ParcelKeyValue2 As String
    Dim ParcelKeyLen As Integer
    Dim ParcelKeyNum As Integer
    Dim ParcelKeyNum2 As Integer
    ''' <summary>
    ''' Value written into every max card factor that is set to a nonzero count.
    ''' </summary>
    Dim NewMaxSubCard As Int16
    ''' <summary>
    ''' MAX SUB CARD as it was before this run overwrote it. It drives the image clearing and the
    ''' series deletion in DeleteBRecord.
    ''' </summary>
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
    Dim NDX1Buf As String
    Dim NDX2Buf As String
    Dim CardNum As Integer
    Dim BFilNam As String
    Dim BRecLen As Integer
    Dim BRecLen2 As Integer
    Dim BStat As Integer
    Dim BOper As Integer
    Dim BKey As String
    Dim BKeyNbr As Integer
    Dim RecBuf As String
    ''' <summary>
    ''' DBuf is the main card buffer; Dbuf2 is the sub card buffer shared by DeleteBRecord and
    ''' CreateBRecord.
    ''' </summary>
    Dim DBuf As String
    Dim Dbuf2 As String
    Dim DebugMsgs As Boolean

    Public Sub Main()
        Dim IniFile As String
        Dim HdrBuf As String
        Dim HdrRec As Integer
        Dim FacRecLen As Integer

        Try
            ' Loads the common block. z_IOMsg carries the parcel key in and, at the end, the new
            ' LCI or an error message out.
            uv.Get_Common_Block_File()
            uv.Issu = "7.6.66.1"
            uv.z_mod = -11
            ParcelKeyValue = uv.z_IOMsg
            uv.z_IOMsg = ""
            ErrKey = ParcelKeyValue
            IncomingKeyValue = ParcelKeyValue

            My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
            My.Application.Log.DefaultFileLogWriter.BaseFileName = "ChgLCI"

            ' The mere presence of ChgLCI.debug in the working directory turns on the extra log
            ' entries.
            If File.Exists("ChgLCI.debug") Then
                DebugMsgs = True
            Else
                DebugMsgs = False
            End If

            If DebugMsgs = True Then
                My.Application.Log.WriteEntry("Parcel: " & IncomingKeyValue)
            End If

5:
            ' Insure Univers is initialized

            If uv.z_1 = 0 Then Err.Raise(vbObjectError + 1100)
            ' Both checks run before any file is touched, so a failure here leaves the data
            ' unchanged.
            If uv.z_1 = -2 Then Err.Raise(vbObjectError + 1124)

            ' Check for valid module revision for this module (Revision 3)
            uv.ModuleRevision(3, uv.Issu)

            ' Security string passed to uv.GetCrd to obtain the card layouts.
            Secur = uv.z_ver & uv.z_user & Space(2) & "Univers "

            ' Set SetNbr.  There is only one set in Universal.  You may want to change
            ' this routine to accept command line arguments and set the set number.
            SetNbr = 1


            ' The following reads a file in the EXE_PATH called system.ini.  You should create
            ' your own file, or have your person setup you file with sections called CARDx
            ' (where x is the card number preceeded by a 0, only if required) and 
            ' Keynames with the INIT record item numbers as described.  Use this
            ' file as a reference, and feel free to modify it as you see fit.

10:
            IniFile = uv.z_exe_path & "SYSTEM.INI"
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "PPN")
            ' A missing PPN item defaults to 1, while every other missing item below raises its
            ' own error code.
            If TMP = vbNullString Then
                PPNItem = 1
            Else
                PPNItem = Val(TMP)
            End If

20:
            ' (INIT record item number for MAX LAND CARD)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_LAND_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1111)
            Else
                MaxLandCardItem = Val(TMP)
            End If

21:
            ' (INIT record item number for MAX RES CARD)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_RES_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1112)
            Else
                MaxResCardItem = Val(TMP)
            End If

22:
            ' (INIT record item number for MAX OBY CARD)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_OBY_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1113)
            Else
                MaxObyCardItem = Val(TMP)
            End If

23:
            ' (INIT record item number for MAX CBLD CARD)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_CBLD_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1114)
            Else
                MaxCbldCardItem = Val(TMP)
            End If

24:
            ' (INIT record item number for MAX COBY CARD)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_COBY_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1115)
            Else
                MaxCobyCardItem = Val(TMP)
            End If

25:
            ' (INIT record item number for MAX SUB CARD item)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_SUB_CARD")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1106)
            Else
                MaxSubCardItem = Val(TMP)
            End If

30:
            ' (INIT record item number for LCI item)
            TMP = uv.GetIniFileParm(IniFile, "CARD_1", "LCI")
            If TMP = vbNullString Then
                Err.Raise(vbObjectError + 1107)
            Else
                LCIItem = Val(TMP)
            End If

37:
            uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)

38:
            ' Mid$(Str(I), 2) drops the leading space Str adds, so I = 3 reads section "CARD_3".
            For I = 1 To TotTyp
                TMP = uv.GetIniFileParm(IniFile, "CARD_" & Mid$(Str(I), 2), "PPN_2")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1120)
                Else
                    PPN2Item(I) = Val(TMP)
                End If
            Next I

39:
            ' Card 1 has no series item; only cards 2 to TotTyp are read from the INI file.
            SeriesCardItem(1) = 0
            For I = 2 To TotTyp
                TMP = uv.GetIniFileParm(IniFile, "CARD_" & Mid$(Str(I), 2), "SERIES_CARD")
                If TMP = vbNullString Then
                    Err.Raise(vbObjectError + 1121)
                Else
                    SeriesCardItem(I) = Val(TMP)
                End If
            Next I

40:
            ' KEY CARDS command line args start at 0
            If My.Application.CommandLineArgs.Count < 1 Then
                Err.Raise(vbObjectError + 1101)
            End If

            ' Get the KEY number from the first command line argument

            ParcelKeyNum = Val(My.Application.CommandLineArgs(0))
            ' Counts the key characters before the first null. For example, three characters
            ' followed by a null give MaxKeyNum = 3; appending vbNullChar keeps the count correct
            ' when no null is present.
            MaxKeyNum = InStr(KeyItm & vbNullChar, vbNullChar) - 1

            If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then
                Err.Raise(vbObjectError + 1109)
            End If

            ' Key attribute byte with its low bit set makes the key non-unique, and a non-unique
            ' key could match more than one parcel.
            If Asc(Mid$(KeyAtr, ParcelKeyNum, 1)) And 1 Then
                Err.Raise(vbObjectError + 1108)
            End If

            ' Open Master definition file to get factor record length
            ' for subsequent open of data file
            FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.Read, OpenShare.Shared, 4)

            ' Record 16 of the master definition file is read as 4 raw bytes with record length 4.
            HdrBuf = Space(4)
            HdrRec = 16
            FileGet(1, HdrBuf, HdrRec, True) ' Record 16

            ' For example, a first byte of 20 gives FacRecLen = 20 + 13 = 33, the record length
            ' used to open factor file 4.
            FacRecLen = Asc(Left$(HdrBuf, 1)) + &HD
            FileClose(1)


            ' Open NDX files

            FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
            ' Index file 3 holds two-byte records, each naming a factor record number in file 4.
            NDX1Buf = Space(2)

            FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, FacRecLen)
            ' Factor records hold the data type in byte 3 and the factor's position inside the
            ' card record in bytes 5 and 6.
            NDX2Buf = Space(FacRecLen)

            ' Loop thru Cards, alter record for each card and store record
            ' NOTE: Card 0 (control card) does not have to be handled.
50:
            ' The card count is fixed at 6 regardless of TotTyp, and card 1 must run first because
            ' later cards need PPN and LCI.
            For I As Integer = 1 To 6
                CardNum = I

                If DebugMsgs = True Then
                    My.Application.Log.WriteEntry("Processing card" & Str(I))
                End If

                ' Read BINARY file for this card and 
                ' (Set ParcelKeyValue to previous BINARY record at key end)

60:
                ' Skip for the first card
                ' Else:  Card 1011 is mapped to parent.
                ' Since a change status is performed, all child cards (series cards)
                ' should be deleted for both residential and parcels converting to 
                ' commercial

                If CardNum = 1 Then
                    ' Record length of the main card, used by both ReadBRecord and WriteBRecord.
                    BRecLen = uv.Convert_String_to_Integer(Left$(CrdTyp(CardNum), 2))
                    If ParcelKeyNum = 1 Then
                        ' Key 1 is converted from its numeric text form by uv.GetPPNStr; other
                        ' keys are padded with nulls to their declared length.
                        ParcelKeyValue = uv.GetPPNStr(Val(ParcelKeyValue))
                    Else
                        ' For example, a key length of 10 with a 3-character value appends 7 null
                        ' characters.
                        ParcelKeyLen = Asc(Mid$(KeyLen, ParcelKeyNum, 1))
                        If ParcelKeyLen > Len(ParcelKeyValue) Then
                            ParcelKeyValue &= StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                        End If
                    End If
62:
                Else
                    ' Delete previous BINARY record if the main BINARY (CardNum=1) record
                    ' had LCI = "R" or is being changed to "C".  Don't delete sub cards (they
                    ' are handled separately from the main card.

                    BRecLen2 = uv.Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))
                    ' Sub cards are always read through key number 1 (Btrieve key 0). PPN here is
                    ' the value extracted from the main card on an earlier pass of this loop.
                    ParcelKeyNum2 = 1
                    ' For example, set 1 and card 3 give a 6-byte key: Chr(1), the 3 PPN bytes,
                    ' Chr(1) as series number, Chr(3).
                    ParcelKeyValue2 = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)


                End If

70:

                If CardNum = 1 Then

                    ReadBRecord()
                    ' Get PPN from Binary record
                    ' Locate PPN factors (small and large) and extract PPN and convert 
                    ' to longint
                    FileGet(3, NDX1Buf, 64 + PPNItem, True)
                    If DebugMsgs = True Then
                        My.Application.Log.WriteEntry("NDX1Buf = <" & NDX1Buf & ">")
                    End If
                    ' Index record 64 + PPNItem gives the factor record number that describes
                    ' where the PPN lies in RecBuf.
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)

                    FileGet(4, NDX2Buf, FacRec, True)


                    ' PPN factor type must be 0; any other type stops before RecBuf is used.
                    If Asc(Mid$(NDX2Buf, 3, 1)) <> 0 Then
                        Err.Raise(vbObjectError + 1110)  ' Must not be user defined
                    End If


                    If DebugMsgs = True Then My.Application.Log.WriteEntry("NDX2Buf length =" & Str(Len(NDX2Buf)))
                    ' Bytes 5 and 6 of the factor record give the 1-based position of the factor
                    ' inside RecBuf.
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    PPN = Mid$(RecBuf, FactorPosition, 3)

                    ' Reverses the three PPN bytes and appends a zero byte to form a four-byte
                    ' integer string. Bytes with codes 1, 2, 3 become 3, 2, 1, 0 before
                    ' conversion.
                    PPNum = uv.Convert_String_to_True_Integer(Right(PPN, 1) & Mid(PPN, 2, 1) & Left(PPN, 1) & Chr(0))
                    ' Str puts a leading space before positive numbers, which Mid$(..., 2)
                    ' removes.
                    ErrKey = Mid$(Str(PPNum), 2)

                    If DebugMsgs = True Then My.Application.Log.WriteEntry("ErrKey$ = " & ErrKey)

72:

                    ' Other fields will be necessary to be read and updated, depending
                    ' on the zoning and revision level of the parcel.

                    ' Locate and extract LCI; then modify
                    FileGet(3, NDX1Buf, 64 + LCIItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)

                    ' LCI must be a type 1 factor; this is checked before the character is read.
                    If Asc(Mid$(NDX2Buf, 3, 1)) <> 1 Then Err.Raise(vbObjectError + 1105)  ' Must be Character String
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    LCI = UCase$(Mid$(RecBuf, FactorPosition, 1))
                    ' Only an "R" (in either case) becomes "C"; any other value, blank included,
                    ' becomes "R".
                    If LCI = "R" Then
                        NewLCI = "C"
                        TMP = "Res to Com"
                    Else
                        NewLCI = "R"
                        TMP = "Com to Res"
                    End If
                    ' Changes only the in-memory copy; nothing reaches the file until WriteBRecord
                    ' after the card loop.
                    Mid$(RecBuf, FactorPosition, 1) = NewLCI

                    ' Written even without debug mode, so every conversion is logged with the
                    ' incoming key and the PPN.
                    My.Application.Log.WriteEntry("Convert " & TMP & ": " & IncomingKeyValue & " (" & Mid$(Str(PPNum), 2) & ")" & vbTab & FormatDateTime(Now, DateFormat.GeneralDate))


74:

                    ' Store MAX SUB CARD

                    FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    ' MaxSubCard keeps the old value read below, and every count written back uses
                    ' NewMaxSubCard = 1.
                    NewMaxSubCard = 1
                    ' Type 2 factors are stored as two-byte integers via
                    ' Convert_Integer_to_String, and type 7 as a single character.
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            MaxSubCard = uv.Convert_String_to_Integer(Mid(RecBuf, FactorPosition, 2))
                            Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                        Case 7
                            MaxSubCard = Asc(Mid$(RecBuf, FactorPosition, 1))
                            Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                        Case Else
                            Err.Raise(vbObjectError + 1103)
                    End Select

76:

                    ' Add MAX LAND CARD

                    FileGet(3, NDX1Buf, 64 + MaxLandCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                        Case 7
                            Mid$(RecBuf, FactorPosition, 1) = Chr(NewMaxSubCard)
                        Case Else
                            Err.Raise(vbObjectError + 1104)
                    End Select

80:

                    ' Add MAX RES CARD = for res delete MCN

                    FileGet(3, NDX1Buf, 64 + MaxResCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    ' Decisions use the old LCI. A parcel leaving "R" gets MAX RES and MAX OBY
                    ' cleared to 0, and otherwise they are set to 1.
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(0)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                            End If
                        Case 7
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = vbNullChar
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = Chr(NewMaxSubCard)
                            End If
                        Case Else
                            Err.Raise(vbObjectError + 1116)
                    End Select

82:

                    ' Add MAX OBY CARD

                    FileGet(3, NDX1Buf, 64 + MaxObyCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(0)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                            End If
                        Case 7
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = vbNullChar
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = Chr(NewMaxSubCard)
                            End If
                        Case Else
                            Err.Raise(vbObjectError + 1117)
                    End Select

84:

                    ' Add MAX CBLD CARD

                    FileGet(3, NDX1Buf, 64 + MaxCbldCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    ' MAX CBLD and MAX COBY are the mirror image: 1 when the old LCI was "R" and 0
                    ' otherwise. This matches cards 5 and 6 being recreated only in that case.
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(0)
                            End If
                        Case 7
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = Chr(NewMaxSubCard)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = vbNullChar
                            End If
                        Case Else
                            Err.Raise(vbObjectError + 1118)
                    End Select

86:

                    ' Delete MAX COBY CARD

                    FileGet(3, NDX1Buf, 64 + MaxCobyCardItem, True)
                    FacRec = uv.Convert_String_to_Integer(NDX1Buf)
                    FileGet(4, NDX2Buf, FacRec, True)
                    FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                    Select Case Asc(Mid$(NDX2Buf, 3, 1))
                        Case 2
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(NewMaxSubCard)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = uv.Convert_Integer_to_String(0)
                            End If
                        Case 7
                            If LCI = "R" Then
                                Mid$(RecBuf, FactorPosition, 2) = Chr(NewMaxSubCard)
                            Else
                                Mid$(RecBuf, FactorPosition, 2) = vbNullChar
                            End If
                        Case Else
                            Err.Raise(vbObjectError + 1119)
                    End Select

90:

                Else
                    ' Cards 2 to 6 are handled only after card 1 has set LCI, PPN, PPNum and
                    ' MaxSubCard.
                    Select Case CardNum
                        ' For card 2, DeleteBRecord reads series 1 without deleting it and deletes
                        ' only series 2 to MaxSubCard.
                        Case 2
                            ' Clear Card
                            DeleteBRecord()

                        Case 3, 4

                            ' Cards 3 and 4 are cleared in both directions and recreated as a
                            ' single series only when the parcel becomes "R".
                            If LCI = "R" Then
                                ' Clear Card
                                DeleteBRecord()
                            Else
                                ' Clear Card
                                DeleteBRecord()
                                ' Create Card
                                CreateBRecord()
                            End If

                        Case 5, 6
                            If DebugMsgs = True Then My.Application.Log.WriteEntry("LCI: " & LCI)
                            ' Cards 5 and 6 are cleared in both directions and recreated only when
                            ' the parcel becomes "C".
                            If LCI = "R" Then
                                ' Clear Card
                                If DebugMsgs = True Then My.Application.Log.WriteEntry("Call DeleteBRecord()")
                                DeleteBRecord()
                                ' Create Card
                                If DebugMsgs = True Then My.Application.Log.WriteEntry("Call CreateBRecord()")
                                CreateBRecord()
                                If DebugMsgs = True Then My.Application.Log.WriteEntry("after Call CreateBRecord()")
                            Else
                                ' Clear Card
                                DeleteBRecord()
                            End If

                    End Select
                End If

            Next I

92:
            ' Clear sub card images
            Dim PictureSupport As String
            Dim SketchSupport As String
            ' Both settings are compared case-insensitively with "YES"; an empty or missing value
            ' skips that image type.
            PictureSupport = uv.GetIniFileParm(IniFile, "SYSTEM", "PICTURE_SUPPORT")
            SketchSupport = uv.GetIniFileParm(IniFile, "SYSTEM", "SKETCH_SUPPORT")

            ' Uses the pre-change MaxSubCard, so images for every old series are removed; a value
            ' of 0 runs no iterations.
            For I As Integer = 1 To MaxSubCard
93:

                If (PictureSupport <> vbNullString) AndAlso (UCase(PictureSupport) = "YES") Then uv.DeleteJPG("P", PPNum, I)

94:
                If (SketchSupport <> vbNullString) AndAlso (UCase(SketchSupport) = "YES") Then uv.DeleteJPG("S", PPNum, I)
            Next I

100:
            ' Update main card (CardNum = 1)
            CardNum = 1

            ' CardNum is reset only so a write failure reports card 1. WriteBRecord uses the
            ' still-open UniversDB, BRecLen and key from card 1.
            WriteBRecord()

            ' With no arguments FileClose closes every file opened by FileOpen, here index files 3
            ' and 4.
            FileClose()

            ' On success the caller reads the new LCI ("R" or "C") back from the common block.
            uv.z_IOMsg = NewLCI

110:
            uv.Put_Common_Block_File()

        Catch ex As Exception

65000:

            ' Custom codes are raised as vbObjectError + n, so subtracting vbObjectError recovers
            ' n for the message table.
            Select Case Err.Number - vbObjectError
                Case 1100
                    Msg = "Univers not initialized"
                Case 1101
                    Msg = "No key specified"
                Case 1102
                    Msg = "Btrieve error" & Str$(BStat) & " in operation" & Str$(BOper) & " for card" & Str$(CardNum)
                    If SC > 0 Then Msg = Msg & ", series" & Str$(SC)
                    Msg = Msg & " Key(" & ErrKey & ")"
                Case 1103
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case 1104
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX LAND CARD"
                Case 1105
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for LCI"
                Case 1106
                    Msg = "MAX SUB CARD item number not found in system initialization file"
                Case 1107
                    Msg = "LCI item number not found in system initialization file"
                Case 1108
                    Msg = "Key" & Str$(ParcelKeyNum) & " is not unique"
                Case 1109
                    Msg = "Key" & Str$(ParcelKeyNum) & " is not valid"
                Case 1110
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for PPN"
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
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX RES CARD"
                Case 1117
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX OBY CARD"
                Case 1118
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX CBLD CARD"
                Case 1119
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for MAX COBY CARD"
                Case 1120
                    Msg = "PPN_2 item number not found in system ini file for card" & Str$(I)
                Case 1121
                    Msg = "SERIES_CARD item number not found in system ini file for card" & Str$(I)
                Case 1122
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for PPN_2 for card" & Str$(CardNum)
                Case 1123
                    Msg = "Unexpected data type" & Str$(Asc(Mid$(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str$(CardNum)
                Case 1124
                    Msg = "Wrong UNIVERS version for this module"
                Case Else
                    ' Erl returns the most recent numeric label, so labels such as 60 or 92
                    ' identify the section that failed.
                    Msg = "Exception number " & Err.Number & " in ChgLCI.exe section " & Erl()
                    Msg = Msg & " Key(" & ErrKey & ")"
            End Select

            ' The message is both logged with the exception and returned through z_IOMsg, where
            ' the caller would otherwise find the new LCI.
            Msg = Msg & vbTab & FormatDateTime(Now, DateFormat.GeneralDate)
            My.Application.Log.WriteException(ex, TraceEventType.Error, Msg)

            uv.z_IOMsg = Msg
            uv.Put_Common_Block_File()

        End Try
    End Sub

    ''' <summary>
    ''' Opens the card file for CardNum, reads the record matching ParcelKeyValue on key
    ''' ParcelKeyNum into RecBuf, and leaves UniversDB open for WriteBRecord.
    ''' </summary>
    Public Sub ReadBRecord()
        ' Read Binary Record, parce string record info with Factors

        BFilNam = uv.z_data_path & "U020NB" & Right$(Str$(100 + CardNum), 2) & ".MKD"
        ' The buffer is pre-sized to BRecLen so the read has room for the whole record.
        DBuf = StrDup(BRecLen, vbNullChar)
        SC = 0

        ' Opening is retried for as long as the status is 85; any other nonzero status raises
        ' error 1102.
        Do
            UniversDB = New Btrv(BFilNam)
            BStat = UniversDB.Bstat
        Loop While BStat = 85

        If BStat <> 0 Then
            Err.Raise(vbObjectError + 1102)
        End If

        BOper = 105                     ' READ

        BKey = ParcelKeyValue
        ' ParcelKeyNum counts from 1, while the key number passed to BtrvCall counts from 0.
        BKeyNbr = ParcelKeyNum - 1
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
        ' RecBuf is the working copy that Main edits in place before writing it back.
        RecBuf = DBuf


    End Sub

    ''' <summary>
    ''' Stores RecBuf over the record read by ReadBRecord and closes UniversDB, so it must follow a
    ''' successful ReadBRecord on the same handle.
    ''' </summary>
    Public Sub WriteBRecord()
        ' Write Binary Record

        SC = 0

        BOper = 3              ' WRITE
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        ' The edited RecBuf is copied into DBuf, the buffer passed to BtrvCall.
        DBuf = RecBuf
        BStat = UniversDB.BtrvCall(BOper, DBuf, BRecLen, BKey, BKeyNbr)
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

        ' Any failure to close is also reported as error 1102 with SC = 0.
        BStat = UniversDB.Close()
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

    End Sub

    ''' <summary>
    ''' Opens its own handle on the card file for CardNum and removes the series records built from
    ''' ParcelKeyValue2. Series 1 is deleted only for cards above 2, and series 2 to MaxSubCard are
    ''' deleted for every card.
    ''' </summary>
    Public Sub DeleteBRecord()

        ' Delete card for both residential and commercial parcels
        ' Build file name

        Dim BFilNam2 As String
        Dim BU20NB05 As Btrv


        ' Right$(Str$(100 + CardNum), 2) gives a two-digit card number; card 3 yields
        ' "U020NB03.MKD".
        BFilNam2 = uv.z_data_path & "U020NB" & Right$(Str$(100 + CardNum), 2) & ".MKD"

        SC = 0


        ' Retries the open while the status is 85, as ReadBRecord does.
        Do
            BU20NB05 = New Btrv(BFilNam2)
            BStat = BU20NB05.Bstat
        Loop While BStat = 85
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

        ' SC tracks the series being read so that a Btrieve error names it.
        SC = 1

        BOper = 105
        BKey = ParcelKeyValue2
        BKeyNbr = ParcelKeyNum2 - 1
        ' The read positions the handle on the record, which the DELETE below then removes.
        BStat = BU20NB05.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)

        ' Status 4 skips series 1 without raising, so a card that has no first series record is
        ' not an error.
        If BStat <> 4 Then
            If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

            ' Delete record for cards after card 2. Record already read
            If CardNum > 2 Then
                BOper = 4              ' DELETE
                BStat = BU20NB05.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)

                If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
            End If
        End If


        ' Delete record for subsequent series cards, if any
        If MaxSubCard > 1 Then
            ' Runs only when the old MaxSubCard is 2 or more. A status of 4 for a series skips to
            ' the next one.
            For I As Integer = 2 To MaxSubCard
                ' Byte 5 of the key is the series number. For example, MaxSubCard = 3 tries series
                ' 2 and then 3, leaving Chr(3) in the key.
                Mid$(ParcelKeyValue2, 5, 1) = Chr(I)


                SC = I
                BOper = 105
                BKey = ParcelKeyValue2
                BKeyNbr = ParcelKeyNum2 - 1

                BStat = BU20NB05.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
                If BStat = 4 Then GoTo Continue_I
                If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
                BOper = 4              ' DELETE
                BStat = BU20NB05.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
                If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
Continue_I: Next I
        End If


        ' SC is cleared before closing so a close failure is not reported against a series.
        SC = 0


        BStat = BU20NB05.Close()
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
    End Sub

    ''' <summary>
    ''' Inserts a blank series 1 record for CardNum with the parcel's PPN and series number filled
    ''' in. It relies on ParcelKeyValue2, PPNum, BRecLen2 and the open index files from Main.
    ''' </summary>
    Public Sub CreateBRecord()

        ' Create Binary Record

        Dim BFilNam2 As String
        Dim BU20NB06 As Btrv
        Dim NewRec As String

        BFilNam2 = uv.z_data_path & "U020NB" & Right$(Str$(100 + CardNum), 2) & ".MKD"

        If DebugMsgs = True Then My.Application.Log.WriteEntry("BFileNam$: " & BFilNam2)

        SC = 0

        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 515")


        Do
            BU20NB06 = New Btrv(BFilNam2)
            If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 520")
            BStat = BU20NB06.Bstat
        Loop While BStat = 85

        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

        SC = 1

        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 530")

        BOper = 2                ' INSERT BRECORD
        Mid$(ParcelKeyValue2, 5, 1) = Chr(1)  ' the new card is series 1; DeleteBRecord left the old last series here
        BKey = ParcelKeyValue2
        BKeyNbr = ParcelKeyNum2 - 1
        ' The new record starts with the 6-byte key and is padded with nulls to BRecLen2. With
        ' BRecLen2 = 100 that gives 94 nulls.
        NewRec = ParcelKeyValue2 & StrDup(BRecLen2 - 6, vbNullChar)
        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 532")

        If DebugMsgs = True Then My.Application.Log.WriteEntry("CardNum: " & Str$(CardNum))
        If DebugMsgs = True Then My.Application.Log.WriteEntry("PPN2Item(CardNum): " & Str(PPN2Item(CardNum)))

        ' Each card has 256 index entries after the first 64. For card 3 with PPN_2 item 5, the
        ' record is 64 + 512 + 5 = 581.
        FileGet(3, NDX1Buf, 64 + (256 * (CardNum - 1)) + PPN2Item(CardNum), True)
        If DebugMsgs = True Then My.Application.Log.WriteEntry("NDX1Buf = <" & NDX1Buf & ">")
        If DebugMsgs = True Then My.Application.Log.WriteEntry("NDX1Buf-1 = " & Asc(NDX1Buf))
        If DebugMsgs = True Then My.Application.Log.WriteEntry("NDX1Buf-2 = " & Asc(Mid(NDX1Buf, 2)))
        If DebugMsgs = True Then My.Application.Log.WriteEntry("NDX1Buf length =" & Str(Len(NDX1Buf)))
        FacRec = uv.Convert_String_to_Integer(NDX1Buf)
        FileGet(4, NDX2Buf, FacRec, True)

        ' PPN_2 must be a type 9 factor, written below as a four-byte integer.
        If Asc(Mid$(NDX2Buf, 3, 1)) <> 9 Then Err.Raise(vbObjectError + 1122)
        FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
        If DebugMsgs = True Then My.Application.Log.WriteEntry("FactorPosition: " & Str(FactorPosition))
        ' Puts PPNum into the card's own PPN_2 field, which is separate from the 3-byte PPN in the
        ' key.
        Mid$(NewRec, FactorPosition, 4) = uv.Convert_True_Integer_to_String(PPNum)

        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 534")


        ' Same layout as the PPN_2 lookup, using the card's SERIES_CARD item number.
        FileGet(3, NDX1Buf, 64 + (256 * (CardNum - 1)) + SeriesCardItem(CardNum), True)

        FacRec = uv.Convert_String_to_Integer(NDX1Buf)
        FileGet(4, NDX2Buf, FacRec, True)

        If Asc(Mid$(NDX2Buf, 3, 1)) <> 2 Then Err.Raise(vbObjectError + 1123)
        FactorPosition = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
        ' SERIES_CARD must be type 2 and is set to 1, matching the series byte placed in the key.
        Mid$(NewRec, FactorPosition, 2) = uv.Convert_Integer_to_String(1)
        Dbuf2 = NewRec

        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 540")
        ' Dbuf2 holds the assembled record; any insert failure, such as an existing key, raises
        ' 1102 with SC = 1.
        BStat = BU20NB06.BtrvCall(BOper, Dbuf2, BRecLen2, BKey, BKeyNbr)
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

        SC = 0


        If DebugMsgs = True Then My.Application.Log.WriteEntry("Line 550")
        BStat = BU20NB06.Close()
        If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

    End Sub


End Module
