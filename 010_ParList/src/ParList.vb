' Builds one page of up to MaxLines parcels from the Card 1 Btrieve file and writes it to a
' PARCELS file for the calling station. Main takes the starting key value from uv.z_IOMsg, and the
' key number and action (INIT, AFTER, BEFORE) from the command line. It checks every configured
' field number against the card layout, then calls ReadBRecord to position on the key and
' ReadNextBRecord to step forward or backward. Each record read lands in RecBuf, and ExtractData
' decodes the configured fields through ExtractDataItem into the per-line arrays at a given slot.
' When a read returns status 9, the page is rebuilt from the top or bottom of the file,
' WriteListFile emits the filled slots, and Put_Common_Block_File hands z_IOMsg back to the
' caller.
Imports System.IO

Module ParList

   'This module creates the list of parcels available for selection in APPRAISE, RECORDS, or FAMILYLINK
   Dim uv As New Ixrolia.Univers.Routines
   ''' <summary>
   ''' Opened in ReadBRecord and used by every later Btrieve call, including the one in
   ''' CloseDatabase.
   ''' </summary>
   Dim Card1DB As Ixrolia.Univers.Btrv

   ''' <summary>
   ''' Page size: every per-line array below is dimensioned 0..MaxLines, slots 1..MaxLines each hold
   ''' one parcel, and slot 0 is only ever cleared.
   ''' </summary>
   Const MaxLines As Integer = 20
   ''' <summary>
   ''' Written after each parcel's twelve lines, and alone when no parcel is written, so an empty
   ''' list still produces one line.
   ''' </summary>
   Const SeperatorRecord As String = "@#$"

   'Common variables
   Dim return_value
   Dim Secur As String

   Dim SetNbr As Integer
   Dim CardNum As Integer

   'U011 configuration (Card 1)
   Dim AcntNumItem As Integer        'Account number (key)
   Dim OwnerNameItem As Integer      'First account owner's complete name
   Dim MapLotItem As Integer         'Map and lot number (key)
   Dim PropLocItem As Integer        'Property location
   Dim MapRouteItem As Integer       'Map route (key)
   Dim StateClassItem As Integer     'State class code
   Dim LCIItem As Integer            'Last collection (tax bill) year
   Dim SortPropLocItem As Integer    'Sortable property location (key)
   Dim PPNItem As Integer            'Parcel number (key)

   'Menu2### configuration
   Dim SideCardItem As Integer       'Side card number
   Dim GISPlanCodeItem As Integer    'GIS plan code

   ''' <summary>
   ''' Filled by GetCrd; entry CardNum supplies the record length (its first two bytes) and the
   ''' factor count (byte 10) used in Main.
   ''' </summary>
   Dim CrdTyp(50) As String
   Dim ParcelKeyValue As String      'Parcel key value
   Dim ParcelKeyNum As Integer       'Parcel key number
   Dim ListAction As String          'INIT (initialize list of parcels for interactive session), 
                                     'AFTER (find next twenty parcels), or BEFORE (find previous twenty parcels)
   Dim MaxSubCardItem As Integer     'Number of cards (main=1, II=2, III=3, etc)

   Dim MaxKeyNum As Integer
   Dim MaxFactors As Integer
   Dim FacRecLen As Integer
   Dim KeyItm As String
   Dim KeyLen As String
   Dim KeyAtr As String
   Dim TotTyp As Integer
   Dim SecErr As Integer
   Dim Msg As String

   Dim BRecLen As Integer
   ''' <summary>
   ''' Status of the last Btrieve call; 9 ends each read loop and drives the top/bottom reset in
   ''' Main, while other nonzero values at the checks raise error 1102.
   ''' </summary>
   Dim BStat As Integer
   Dim BOper As Integer
   Dim BKey As String
   Dim BKeyNbr As Integer
   ''' <summary>
   ''' Copy of the last record read; ExtractDataItem takes each field from it by offset.
   ''' </summary>
   Dim RecBuf As String
   Dim BFilNam As String             'Btrieve file name
   Dim Dbuf As String

   ''' <summary>
   ''' Slot i holds the text for list line i; PPNData alone decides which slots WriteListFile
   ''' writes.
   ''' </summary>
   Dim AcntNumData(MaxLines) As String
   Dim OwnerNameData(MaxLines) As String
   Dim MapLotData(MaxLines) As String
   Dim PropLocData(MaxLines) As String
   Dim MapRouteData(MaxLines) As String
   Dim StateClassData(MaxLines) As String
   Dim LCIData(MaxLines) As String
   Dim MaxSubCardData(MaxLines) As String
   Dim SortPropLocData(MaxLines) As String
   Dim PPNData(MaxLines) As String
   Dim SideCardData(MaxLines) As String
   Dim GISPlanCodeData(MaxLines) As String
   Dim ListPosition As Integer
   ''' <summary>
   ''' Output of ExtractDataItem, copied by ExtractData into the matching array right after each
   ''' call.
   ''' </summary>
   Dim FactorData As String
   Dim NDX1Buf As String             'Index fields (Btrieve file 1)
   Dim NDX2Buf As String             'Index fields (Btrieve file 2)

   Dim DebugMode As Integer
   Dim TMP As String
   Dim ErrKey As String

   Public Sub Main()

      Try
         uv.Get_Common_Block_File() 'Get ready to create parcel list
         ' Exceptions caught below are logged under the Logs folder of the data path with base
         ' name ParList.
         My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
         My.Application.Log.DefaultFileLogWriter.BaseFileName() = "ParList"

         uv.Issu = "7.6.66.1"
         uv.z_mod = -1
         ' The caller passes the starting key value in z_IOMsg; it is cleared so that only this
         ' run's TOP, BOTTOM or error text goes back.
         ParcelKeyValue = uv.z_IOMsg
         uv.z_IOMsg = ""
         ' Kept unchanged for the debug banner, since ParcelKeyValue is converted or padded later.
         ErrKey = ParcelKeyValue

5:       Select Case uv.z_1
            Case 0
               Err.Raise(vbObjectError + 1100)    'Univers not initialized
            Case -2
               Err.Raise(vbObjectError + 1125)    'Wrong UNIVERS version
         End Select
         uv.ModuleRevision(7, uv.Issu)
         uv.ActivityUpdate()

         Secur = uv.z_ver & uv.z_user & "  Univers "    'Set up for a call to GetCrd
         SetNbr = 1
         CardNum = 1

         Dim i As Integer
8:       For i = 0 To MaxLines 'Clear all the data in case of Btrieve error
            AcntNumData(i) = ""
            OwnerNameData(i) = ""
            MapLotData(i) = ""
            PropLocData(i) = ""
            MapRouteData(i) = ""
            StateClassData(i) = ""
            LCIData(i) = ""
            MaxSubCardData(i) = ""
            SortPropLocData(i) = ""
            PPNData(i) = ""
            SideCardData(i) = ""
            GISPlanCodeData(i) = ""
         Next

10:
         Dim IniFile As String = uv.z_exe_path & "SYSTEM.INI"
         ' Each CARD_1 entry gives the factor number of one list column; a missing entry reads as
         ' 0 and stops the run with its own error number, and the value is checked again against
         ' MaxFactors once the card layout is known.
         AcntNumItem = uv.GetIniFileParm(IniFile, "CARD_1", "ACCOUNT_NUMBER")
         If AcntNumItem = 0 Then Err.Raise(vbObjectError + 1103)
         OwnerNameItem = uv.GetIniFileParm(IniFile, "CARD_1", "OWNER_NAME")
         If OwnerNameItem = 0 Then Err.Raise(vbObjectError + 1104)
         MapLotItem = uv.GetIniFileParm(IniFile, "CARD_1", "MAP_LOT")
         If MapLotItem = 0 Then Err.Raise(vbObjectError + 1105)
         PropLocItem = uv.GetIniFileParm(IniFile, "CARD_1", "PROPERTY_LOCATION")
         If PropLocItem = 0 Then Err.Raise(vbObjectError + 1106)
20:      MapRouteItem = uv.GetIniFileParm(IniFile, "CARD_1", "MAP_ROUTE")
         If MapRouteItem = 0 Then Err.Raise(vbObjectError + 1107)
         StateClassItem = uv.GetIniFileParm(IniFile, "CARD_1", "STATE_CLASS")
         If StateClassItem = 0 Then Err.Raise(vbObjectError + 1108)
         LCIItem = uv.GetIniFileParm(IniFile, "CARD_1", "LCI")
         If LCIItem = 0 Then Err.Raise(vbObjectError + 1109)
         MaxSubCardItem = uv.GetIniFileParm(IniFile, "CARD_1", "MAX_SUB_CARD")
         If MaxSubCardItem = 0 Then Err.Raise(vbObjectError + 1110)
         ' Station-specific menu file built from the last three characters of NetStation, e.g. a
         ' station ending in 012 reads MENU012.INI.
         Dim MenuFile As String = "MENU" & Microsoft.VisualBasic.Right(uv.NetStation, 3) & ".INI"
         SideCardItem = uv.GetIniFileParm(MenuFile, "KEY_ITEM", "7")
         If SideCardItem = 0 Then Err.Raise(vbObjectError + 1126)
         GISPlanCodeItem = uv.GetIniFileParm(MenuFile, "KEY_ITEM", "8")
         If GISPlanCodeItem = 0 Then Err.Raise(vbObjectError + 1127)

         ' A UNIVERS.INI in the current directory takes precedence over the one beside the
         ' executable.
         If System.IO.File.Exists("UNIVERS.INI") Then
            TMP = uv.GetIniFileParm("UNIVERS.INI", "DEBUG", "PARLIST")
         Else
            TMP = uv.GetIniFileParm(uv.z_exe_path & "UNIVERS.INI", "DEBUG", "PARLIST")
         End If
         ' Any value other than YES (in any case) leaves debug output off; True is stored as -1 in
         ' the Integer.
         If UCase(TMP) = "YES" Then
            DebugMode = True
         Else
            DebugMode = False
         End If
30:      DebugOut(DebugMode, "----- Creating parcel list (" & ErrKey & ")")

         SortPropLocItem = uv.GetIniFileParm(IniFile, "CARD_1", "SORT_PROPERTY_LOCATION")
         If SortPropLocItem = 0 Then Err.Raise(vbObjectError + 1111)
         PPNItem = uv.GetIniFileParm(IniFile, "CARD_1", "PPN")
         ' Unlike the other items, a missing PPN entry falls back to factor 1 instead of raising
         ' an error.
         If PPNItem = 0 Then PPNItem = 1

         'Get parameters
40:      If My.Application.CommandLineArgs.Count < 1 Then Err.Raise(vbObjectError + 1101)
         ' Val turns a non-numeric argument into 0, which the range check after GetCrd rejects.
         ParcelKeyNum = Val(My.Application.CommandLineArgs(0))

         If My.Application.CommandLineArgs.Count < 2 Then Err.Raise(vbObjectError + 1113)
         ' The action is upper-cased first, so init or After are accepted too.
         ListAction = UCase(My.Application.CommandLineArgs(1))

         If ListAction <> "INIT" And ListAction <> "AFTER" And ListAction <> "BEFORE" Then Err.Raise(vbObjectError + 1114)

         DebugOut(DebugMode, "Before call to GetCrd")
         uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)
         DebugOut(DebugMode, "After call to GetCrd")
         ' Counts key definitions as the characters of KeyItm before the first Chr(0); e.g. four
         ' characters and then Chr(0) give 5 - 1 = 4, and with no Chr(0) the appended one makes
         ' the count Len(KeyItm).
         MaxKeyNum = InStr(KeyItm & Chr(0), Chr(0)) - 1
         If ParcelKeyNum < 1 Or ParcelKeyNum > MaxKeyNum Then Err.Raise(vbObjectError + 1112)

         ' Byte 10 of the card's type entry holds how many factors the card has; every configured
         ' item must fall in 1..MaxFactors or its own error is raised.
         MaxFactors = Asc(Mid(CrdTyp(CardNum), 10, 1))
         If AcntNumItem < 1 Or AcntNumItem > MaxFactors Then Err.Raise(vbObjectError + 1115)
         If OwnerNameItem < 1 Or OwnerNameItem > MaxFactors Then Err.Raise(vbObjectError + 1116)
         If MapLotItem < 1 Or MapLotItem > MaxFactors Then Err.Raise(vbObjectError + 1117)
         If PropLocItem < 1 Or PropLocItem > MaxFactors Then Err.Raise(vbObjectError + 1118)
         If MapRouteItem < 1 Or MapRouteItem > MaxFactors Then Err.Raise(vbObjectError + 1119)
         If StateClassItem < 1 Or StateClassItem > MaxFactors Then Err.Raise(vbObjectError + 1120)
         If LCIItem < 1 Or LCIItem > MaxFactors Then Err.Raise(vbObjectError + 1121)
         If MaxSubCardItem < 1 Or MaxSubCardItem > MaxFactors Then Err.Raise(vbObjectError + 1122)
         If SortPropLocItem < 1 Or SortPropLocItem > MaxFactors Then Err.Raise(vbObjectError + 1123)
         If PPNItem < 1 Or PPNItem > MaxFactors Then Err.Raise(vbObjectError + 1124)
         If SideCardItem < 1 Or SideCardItem > MaxFactors Then Err.Raise(vbObjectError + 1128)
         If GISPlanCodeItem < 1 Or GISPlanCodeItem > MaxFactors Then Err.Raise(vbObjectError + 1129)

50:      DebugOut(DebugMode, "Open U011 file")
         ' Only record 16 of this file is read, for its first byte, which sets FacRecLen, the
         ' record length used when opening U020NF below.
         FileOpen(1, uv.z_data_path & "U011NS" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
         Dim RecordNumber As Integer
         Dim WrkString As String
         WrkString = Space(4)
         RecordNumber = 16
         FileGet(1, WrkString, RecordNumber, True)
         FacRecLen = Asc(Left(WrkString, 1)) + 13
         FileClose(1) 'U011NS-
         DebugOut(DebugMode, "U011 file closed")

52:      DebugOut(DebugMode, "Open U020NA file")
         ' Files 3 (2-byte records) and 4 (FacRecLen records) are the two lookups used by
         ' ExtractDataItem for every field; both stay open until the FileClose near the end of
         ' Main.
         FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
         NDX1Buf = Space(2)
54:      DebugOut(DebugMode, "Open U020NF file")
         FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, FacRecLen)
         NDX2Buf = Space(FacRecLen)

60:      BRecLen = uv.Convert_String_to_Integer(Left(CrdTyp(CardNum), 2))

         ' Key 1 and every AFTER or BEFORE call start from a parcel number, converted with
         ' GetPPNStr; other INIT keys are padded with Chr(0) to the key length, e.g. length 8 and
         ' value 123 give 123 followed by five Chr(0).
         If ParcelKeyNum = 1 Or ListAction = "AFTER" Or ListAction = "BEFORE" Then
            ParcelKeyValue = uv.GetPPNStr(Val(ParcelKeyValue))
         Else
            Dim BKeyLen As Integer
            BKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
            If BKeyLen > Len(ParcelKeyValue) Then ParcelKeyValue = ParcelKeyValue & StrDup((BKeyLen - Len(ParcelKeyValue)), Chr(0))
         End If

70:      DebugOut(DebugMode, "Open Btrieve Card 1 file")
         ' Opens the card file and reads the starting record into RecBuf; BStat is left at 9 when
         ' no record is returned.
         ReadBRecord()

         If BStat <> 9 Then
            Select Case ListAction
               Case "INIT"
                  ListPosition = 1
                  ExtractData(ListPosition)
                  For i = 2 To MaxLines
                     ReadNextBRecord()
                     If BStat = 9 Then Exit For
                     ExtractData(i)
                  Next
               Case "AFTER"
                  For i = 1 To MaxLines
                     ReadNextBRecord()
                     If BStat = 9 Then Exit For
                     ExtractData(i)
                  Next
               Case "BEFORE"
                  ' Reading backward, slots fill from MaxLines down to 1, so the written list
                  ' stays in forward order.
                  For i = MaxLines To 1 Step -1
                     ReadNextBRecord()
                     If BStat = 9 Then Exit For
                     ExtractData(i)
                  Next
            End Select
         End If

         'If into this block the Btrieve read returned an error; clear the PPN data and
         '   then reset to the "top" or "bottom" of the file depending on the requested
         '   action
         If BStat = 9 Then
            ' Only PPNData is cleared; because WriteListFile chooses slots by PPNData alone, stale
            ' values in the other arrays are not written unless refilled.
            For i = 1 To MaxLines
               PPNData(i) = ""
            Next

            ' Running off the start while going BEFORE switches to the first page (TOP); running
            ' off the end for INIT or AFTER switches to the last page (BOTTOM), and z_IOMsg tells
            ' the caller which.
            If ListAction = "BEFORE" Then
               ListAction = "AFTER"
               uv.z_IOMsg = "TOP"
               BOper = 112
            Else
               ListAction = "BEFORE"
               uv.z_IOMsg = "BOTTOM"
               BOper = 113
            End If
            BKey = Space(Asc(Mid(KeyLen, ParcelKeyNum, 1)))
            BKeyNbr = ParcelKeyNum - 1

75:         BStat = Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

            ' Any nonzero status, 9 included, raises error 1102 here.
            If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
            RecBuf = Dbuf

            If ListAction = "BEFORE" Then
               ListPosition = MaxLines
               ExtractData(ListPosition)
               ' Starts at 19, one below MaxLines, because slot MaxLines was just filled; keep it
               ' in step if MaxLines changes.
               For i = 19 To 1 Step -1
                  ReadNextBRecord()
                  If BStat = 9 Then Exit For
                  ExtractData(i)
               Next
            Else
               ListPosition = 1
               ExtractData(ListPosition)
               For i = 2 To MaxLines
                  ReadNextBRecord()
                  If BStat = 9 Then Exit For
                  ExtractData(i)
               Next
            End If
         End If

80:      CloseDatabase()

         DebugOut(DebugMode, "Write the parcel list file")
         ' Written after the database is closed, from the arrays alone.
         WriteListFile()

         ' Closes files 3 and 4 opened above.
         FileClose()    'Close all open files

         DebugOut(DebugMode, "----- Exiting ParList module")
         uv.Put_Common_Block_File() 'Show error and return
      Catch ex As Exception
65000:   Select Case Err.Number
            ' Err.Number carries the vbObjectError code raised in the Try block, and each known
            ' code maps to its own message.
            Case vbObjectError + 1100
               Msg = "Univers not initialized"
            Case vbObjectError + 1101
               Msg = "No key specified"
            Case vbObjectError + 1102
               Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper)
            Case vbObjectError + 1103
               Msg = "ACCOUNT_NUMBER not found in system initialization file"
            Case vbObjectError + 1104
               Msg = "OWNER_NAME not found in system initialization file"
            Case vbObjectError + 1105
               Msg = "MAP_LOT not found in system initialization file"
            Case vbObjectError + 1106
               Msg = "PROPERTY_LOCATION not found in system initialization file"
            Case vbObjectError + 1107
               Msg = "MAP_ROUTE not found in system initialization file"
            Case vbObjectError + 1108
               Msg = "STATE_CLASS not found in system initialization file"
            Case vbObjectError + 1109
               Msg = "LCI not found in system initialization file"
            Case vbObjectError + 1110
               Msg = "MAX_SUB_CARD not found in system initialization file"
            Case vbObjectError + 1111
               Msg = "SORT_PROPERTY_LOCATION not found in system initialization file"
            Case vbObjectError + 1112
               Msg = "Key" & Str(ParcelKeyNum) & " is not valid"
            Case vbObjectError + 1113
               Msg = "No action specified"
            Case vbObjectError + 1114
               Msg = "Unknown action specified"
            Case vbObjectError + 1115
               Msg = "ACCOUNT_NUMBER value not valid in system initialization file"
            Case vbObjectError + 1116
               Msg = "OWNER_NAME value not valid in system initialization file"
            Case vbObjectError + 1117
               Msg = "MAP_LOT value not valid in system initialization file"
            Case vbObjectError + 1118
               Msg = "PROPERTY_LOCATION value not valid in system initialization file"
            Case vbObjectError + 1119
               Msg = "MAP_ROUTE value not valid in system initialization file"
            Case vbObjectError + 1120
               Msg = "STATE_CLASS value not valid in system initialization file"
            Case vbObjectError + 1121
               Msg = "LCI value not valid in system initialization file"
            Case vbObjectError + 1122
               Msg = "MAX_SUB_CARD value not valid in system initialization file"
            Case vbObjectError + 1123
               Msg = "SORT_PROPERTY_LOCATION value not valid in system initialization file"
            Case vbObjectError + 1124
               Msg = "PPN value not valid in system initialization file"
            Case vbObjectError + 1125
               Msg = "Wrong UNIVERS version for this module"
            Case vbObjectError + 1126
               Msg = "KEY_ITEM 7 (Side Card No) not found in MENU###.INI file"
            Case vbObjectError + 1127
               Msg = "KEY_ITEM 8 (GIS Plan Code) not found in MENU###.INI file"
            Case vbObjectError + 1128
               Msg = "KEY_ITEM 7 (Side Card No) value not valid in MENU###.INI file"
            Case vbObjectError + 1129
               Msg = "KEY_ITEM 8 (GIS Plan Code) value not valid found in MENU###.INI file"
            Case Else
               ' Erl() reports the last numeric label reached (5 through 80), which locates the
               ' failing section.
               Msg = "Exception number " & Err.Number & " in ParList, section " & Erl() & " " & ex.Message
         End Select
         ' The time stamp follows a tab; the same text goes to the log and back to the caller
         ' through z_IOMsg.
         Msg = Msg & vbTab & FormatDateTime(Now)
         My.Application.Log.WriteException(ex, TraceEventType.Error, Msg)
         uv.z_IOMsg = Msg

         uv.Put_Common_Block_File() 'Show error and return
      End Try

   End Sub

   'Called from Main()
   Public Sub ReadBRecord()

      ' Builds the card file name from CardNum, e.g. CardNum 1 gives Str(101) = " 101", and Right
      ' 2 gives 01, so U020NB01.MKD, terminated with Chr(0).
      BFilNam = uv.z_data_path & "U020NB" & Microsoft.VisualBasic.Right(Str(100 + CardNum), 2) & ".MKD" & Chr(0)
      ' The data buffer is sized to the card record length set in Main.
      Dbuf = StrDup(BRecLen, Chr(0))
      ' Retries the open for as long as status 85 is returned.
      Do
         BKey = BFilNam
         Card1DB = New Ixrolia.Univers.Btrv(BFilNam)
         BStat = Card1DB.Bstat
      Loop While BStat = 85   'File is in use
      If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

      BOper = 109
      BKey = ParcelKeyValue
      ' INIT reads directly on the caller's key number, made zero-based; AFTER and BEFORE read on
      ' key 0 with the parcel-number string built in Main.
      If ListAction = "INIT" Then
         BKeyNbr = ParcelKeyNum - 1
      Else
         BKeyNbr = 0
      End If
      Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

      BStat = Card1DB.Bstat
      ' On status 9, RecBuf is left unchanged and Main's reset block takes over.
      If BStat <> 9 Then
         If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

         ' When paging on a key other than the first, the record found on key 0 is followed by
         ' operations 22 and 123 with key number ParcelKeyNum - 1, leaving BKeyNbr set so later
         ' next and previous reads go by that key.
         If ListAction <> "INIT" And ParcelKeyNum <> 1 Then
            Dim CrdLen As Integer
            BOper = 22
            CrdLen = BRecLen
            Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

            BStat = Card1DB.Bstat
            If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
            ' BRecLen is put back to the card length saved in CrdLen before the 123 call, since
            ' operation 22 is also handed BRecLen.
            BRecLen = CrdLen
            BOper = 123
            BKey = Space(Asc(Mid(KeyLen, ParcelKeyNum, 1)))
            BKeyNbr = ParcelKeyNum - 1
            Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

            BStat = Card1DB.Bstat
            If BStat <> 0 Then Err.Raise(vbObjectError + 1102)
         End If

         RecBuf = Dbuf
      End If

   End Sub

   'Called from Main()
   Public Sub ReadNextBRecord()

      ' Direction comes only from ListAction, which Main may flip during the reset, so the same
      ' routine serves both passes.
      If ListAction = "BEFORE" Then
         BOper = 107
      Else
         BOper = 106
      End If
      Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

      BStat = Card1DB.Bstat
      ' Status 9 goes back to the caller to end its loop, and RecBuf is still overwritten with
      ' Dbuf.
      If BStat <> 0 And BStat <> 9 Then Err.Raise(vbObjectError + 1102)

      RecBuf = Dbuf

   End Sub


   ''' <summary>
   ''' Called once in Main after all reads, so it needs the handle opened in ReadBRecord.
   ''' </summary>
   Public Sub CloseDatabase()

      BOper = 1
      Card1DB.BtrvCall(BOper, Dbuf, BRecLen, BKey, BKeyNbr)

      BStat = Card1DB.Bstat
      If BStat <> 0 Then Err.Raise(vbObjectError + 1102)

   End Sub


   ''' <summary>
   ''' Decodes every configured column of the record in RecBuf into slot ListPosition; the parameter
   ''' shadows the module field of the same name.
   ''' </summary>
   Public Sub ExtractData(ByVal ListPosition As Integer)

      ExtractDataItem(AcntNumItem)
      AcntNumData(ListPosition) = FactorData

      ExtractDataItem(OwnerNameItem)
      OwnerNameData(ListPosition) = FactorData

      ExtractDataItem(MapLotItem)
      MapLotData(ListPosition) = FactorData

      ExtractDataItem(PropLocItem)
      PropLocData(ListPosition) = FactorData

      ExtractDataItem(MapRouteItem)
      MapRouteData(ListPosition) = FactorData

      ExtractDataItem(StateClassItem)
      StateClassData(ListPosition) = FactorData

      ExtractDataItem(LCIItem)
      LCIData(ListPosition) = FactorData

      ExtractDataItem(MaxSubCardItem)
      MaxSubCardData(ListPosition) = FactorData

      ExtractDataItem(SortPropLocItem)
      SortPropLocData(ListPosition) = FactorData

      ExtractDataItem(PPNItem)
      PPNData(ListPosition) = FactorData

      ExtractDataItem(SideCardItem)
      SideCardData(ListPosition) = FactorData

      ExtractDataItem(GISPlanCodeItem)
      GISPlanCodeData(ListPosition) = FactorData

   End Sub


   ''' <summary>
   ''' Two lookups find each field: record 64 + (CardNum - 1) * 256 + Item of file 3 gives a record
   ''' number in file 4, whose record holds the type (byte 3), the byte count taken (byte 4, kept in
   ''' Decimals) and the 1-based offset in RecBuf (bytes 5-6); e.g. CardNum 1 and Item 5 read record
   ''' 69.
   ''' </summary>
   Public Sub ExtractDataItem(ByVal Item As Integer)

      Dim Converted_Index As Integer
      Dim Offset As Integer
      Dim FldLen As Integer
      Dim FldTyp As Integer
      Dim Decimals As Integer
      Dim WrkReal As Single
      Dim WrkDouble As Double
      Dim WrkInteger As Integer
      Dim WrkChar As Char
      Dim WrkString As String

      FileGet(3, NDX1Buf, 64 + ((CardNum - 1) * 256) + Item, True)
      Converted_Index = uv.Convert_String_to_Integer(NDX1Buf)
      FileGet(4, NDX2Buf, Converted_Index, True)
      FldTyp = Asc(Mid(NDX2Buf, 3, 1))
      Decimals = Asc(Mid(NDX2Buf, 4, 1))
      Offset = uv.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
      WrkString = Mid(RecBuf, Offset, Decimals)

      Select Case FldTyp
         Case 0
            ' CardNum is only ever set to 1 in this module, so this branch runs, giving the number
            ' from GetPPNbr without the leading space from Str.
            If CardNum = 1 Then
               FactorData = Mid(Str(uv.GetPPNbr(WrkString)), 2)
            Else
               ' Builds a 15-digit string: byte 1 as 2 digits, bytes 2-4 through GetPPNbr as 8,
               ' byte 5 as 3 and byte 6 as 2; e.g. 5, 1234, 7 and 3 give 05, 00001234, 007 and 03
               ' joined.
               FactorData = Microsoft.VisualBasic.Right(Str(100 + Asc(Microsoft.VisualBasic.Left(WrkString, 1))), 2) &
                  Microsoft.VisualBasic.Right(Str(100000000 + uv.GetPPNbr(Mid(WrkString, 2, 3))), 8) &
                  Microsoft.VisualBasic.Right(Str(1000 + Asc(Mid(WrkString, 5, 1))), 3) &
                  Microsoft.VisualBasic.Right(Str(100 + Asc(Mid(WrkString, 6, 1))), 2)
            End If
         Case 1
            ' Text up to the first Chr(0), or the whole field when there is none.
            FactorData = Microsoft.VisualBasic.Left(WrkString, InStr(WrkString & Chr(0), Chr(0)) - 1)
         Case 2
            WrkInteger = uv.Convert_String_to_Integer(WrkString)
            FactorData = LTrim(Str$(WrkInteger))
         Case 3
            WrkReal = uv.Convert_String_to_Single(WrkString)
            FactorData = LTrim(Str$(WrkReal))
         Case 4
            WrkDouble = uv.Convert_String_to_Double(WrkString)
            FactorData = LTrim(Str$(WrkDouble))
         Case 5, 7
            ' Byte value as decimal text, e.g. Asc 65 gives " 65" from Str, and Mid from position
            ' 2 leaves 65.
            FactorData = Mid(Str$(Asc(WrkString)), 2)
         Case 6, 8
            ' Types 6 and 8 produce this placeholder; a type not listed leaves FactorData holding
            ' the previous item's value.
            FactorData = "(unsupported factor type)"
         Case 9
            WrkInteger = uv.Convert_String_to_True_Integer(WrkString)
            FactorData = LTrim(Str$(WrkInteger))
      End Select

   End Sub


   ''' <summary>
   ''' Writes PARCELS plus the station name in the current directory, replacing any earlier file of
   ''' that name.
   ''' </summary>
   Public Sub WriteListFile()

      Dim ParcelListFS As StreamWriter = New StreamWriter("PARCELS" & uv.NetStation)
      Dim ListPosition As Integer
      Dim FirstLine As Integer
      Dim LastLine As Integer
      Dim i As Integer
      Dim RecordsWritten As Integer
      RecordsWritten = 0

      ' FirstLine and LastLine bracket the filled slots; e.g. slots 3-17 filled give 3 and 17,
      ' while an all-empty PPNData gives 21 and 0, so nothing is written.
      FirstLine = MaxLines + 1
      For i = MaxLines To 1 Step -1
         If PPNData(i) <> "" Then
            FirstLine = i
         End If
      Next
      LastLine = 0
      For i = 1 To MaxLines
         If PPNData(i) <> "" Then
            LastLine = i
         End If
      Next

      If FirstLine <= LastLine Then
         For ListPosition = FirstLine To LastLine
            ' Slots whose PPN text is 0 are skipped and not counted.
            If PPNData(ListPosition) <> "0" Then
               ' Each parcel is twelve lines in this fixed order, then the separator; changing the
               ' order changes the file layout.
               ParcelListFS.WriteLine(AcntNumData(ListPosition))
               ParcelListFS.WriteLine(OwnerNameData(ListPosition))
               ParcelListFS.WriteLine(MapLotData(ListPosition))
               ParcelListFS.WriteLine(PropLocData(ListPosition))
               ParcelListFS.WriteLine(MapRouteData(ListPosition))
               ParcelListFS.WriteLine(StateClassData(ListPosition))
               ParcelListFS.WriteLine(LCIData(ListPosition))
               ParcelListFS.WriteLine(MaxSubCardData(ListPosition))
               ParcelListFS.WriteLine(SortPropLocData(ListPosition))
               ParcelListFS.WriteLine(PPNData(ListPosition))
               ParcelListFS.WriteLine(SideCardData(ListPosition))
               ParcelListFS.WriteLine(GISPlanCodeData(ListPosition))
               ParcelListFS.WriteLine(SeperatorRecord)
               RecordsWritten = RecordsWritten + 1
            End If
         Next
      End If
      If RecordsWritten = 0 Then
         ParcelListFS.WriteLine(SeperatorRecord)
      End If
      ParcelListFS.Close()

   End Sub


   ''' <summary>
   ''' Appends a line to DEBUG.TXT in the current directory only when DebugMode is nonzero, with the
   ''' module name padded to 10 characters ahead of the time stamp.
   ''' </summary>
   Public Sub DebugOut(ByVal DebugMode As Integer, ByVal Msg As String)

      Dim Module_Name As String
      Dim DbgFile As String
      Dim TimeDate As DateTime

      Module_Name = "ParList"

      If DebugMode Then                            'Active debug output
         TimeDate = Now
         DbgFile = "DEBUG.TXT"
         Dim DebugFileFS As StreamWriter = New StreamWriter(DbgFile, True)
         DebugFileFS.WriteLine(LSet(Module_Name, 10) & FormatDateTime(Now) & "  " & Msg)
         DebugFileFS.Close()
      End If

   End Sub


End Module
