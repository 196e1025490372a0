' Runs a background import that updates appraisal parcel records from two fixed-width text files
' named on the owning form: first a parcel file, then a legal-description file. MunisUpd reads
' item numbers from SYSTEM.INI and resolves each field's position, length and type through two
' index files. It then opens the nine card databases through Btrv and reads the parcel file line
' by line, finding each parcel by its parcel ID or creating a new set of card records under the
' next PPN. For each parcel it rewrites the card 1 owner and address fields, shifts ownership and
' sales history on card 7 when the owner or deed changed, and stores a note on card 8; the legal
' pass writes only card 8 notes. The B-record routines share CardNum, ParcelKeyNum,
' ParcelKeyValue, RecBuf and DBuf, which must be set before each call; progress goes to the form
' through showStats, and every Err.Raise lands in one catch block that shows and logs a message.
Imports Ixrolia.Univers
Imports System.IO
''' <summary>
''' Each run needs a new instance, because bgThread is created with the object and a .NET Thread can
''' be started only once.
''' </summary>
Friend Class MunisUpdate

    ''' <summary>
    ''' Routine library taken from the form in the constructor; it supplies the data and program
    ''' paths, the version and user suffixes of file names, INI reading, the card definitions and
    ''' the system-parameter file name.
    ''' </summary>
    Private uv As Routines
    ''' <summary>
    ''' Owning form: it provides the two input file paths and their record counts, receives the
    ''' progress position and status lines, and is reset in the Finally block when the run ends.
    ''' </summary>
    Private win As MunisUpdForm

    ''' <summary>
    ''' During the factor loading it holds the ownership slot being resolved, so the slot messages
    ''' in the catch block can name it; during both import passes it holds the 1-based number of the
    ''' current input line, which is also the progress position.
    ''' </summary>
    Private I As Integer    'Used as generic counter
    ''' <summary>
    ''' Scratch value reused for INI text and for every field slice, so each value must be consumed
    ''' before the next assignment overwrites it.
    ''' </summary>
    Private TMP As String
    Private TMPNEW As String
    Private PPNItem As Integer
    Private PPNum As Integer
    ''' <summary>
    ''' True when the current parcel line produced new card records; the old-versus-new comparison
    ''' is then skipped, and a sale is written whenever the sold amount is positive.
    ''' </summary>
    Private ParcelCreated As Boolean
    ''' <summary>
    ''' Item numbers read from the CARD_1 section of SYSTEM.INI; each is added to 64 to find the
    ''' index record that points at the field's definition.
    ''' </summary>
    Private LCIItem As Integer
    Private AccountNoItem As Integer
    Private OwnerName1Item As Integer
    Private LastUpdateItem As Integer
    Private MapLotItem As Integer
    Private MaxLandCardItem As Integer
    Private MaxRBldCardItem As Integer
    Private MaxRObyCardItem As Integer
    Private MaxCBldCardItem As Integer
    Private MaxCObyCardItem As Integer
    Private SeriesCardNum As Integer
    ''' <summary>
    ''' Zero means no sequence number is written into a newly created card 2 record.
    ''' </summary>
    Private SeqNoItem As Integer
    Private ErrKey As String
    Private LCI As String = ""
    Private PPN As String = ""  '3-character PPN field
    ''' <summary>
    ''' MaxPPN is the limit from system record 11, LastPPN the last PPN issued from system record
    ''' 12, EndPPN the highest PPN actually in card file 1, and NxtPPN the incremented 3-byte value
    ''' that becomes the new parcel's PPN.
    ''' </summary>
    Private MaxPPN As Integer
    Private LastPPN As Integer
    Private LastPPNStr As String
    Private EndPPN As Integer
    Private NxtPPN As String

    ' Variables used in import parcel master record(s)
    Private AccountNoPos As Short
    ''' <summary>
    ''' Start positions (1-based, as Mid needs) and widths of the card 1 fields, filled once from
    ''' the factor definitions before any input line is read.
    ''' </summary>
    Private AccountNoLen As Integer
    Private OwnerName1Pos As Short
    Private OwnerName1Len As Integer
    Private OwnerName2Pos As Short
    Private OwnerName2Len As Integer
    Private OwnerName3Pos As Short
    Private OwnerName3Len As Integer
    Private OwnerAddress1Pos As Short
    Private OwnerAddress1Len As Integer
    Private OwnerAddress2Pos As Short
    Private OwnerAddress2Len As Integer
    Private CityPos As Short
    Private CityLen As Integer
    Private StatePos As Short
    Private StateLen As Integer
    Private ZipCodePos As Short
    Private ZipCodeLen As Integer
    Private MapLotPos As Short
    Private MapLotLen As Integer
    Private DeedBookLen As Integer
    Private DeedBookPos As Short
    Private DeedPagePos As Short
    Private DeedPageLen As Integer
    Private DeedDatePos As Short
    Private Card8Note10Pos As Short
    Private Card8Note10Len As Integer
    Private Card8Note12Pos As Short
    Private Card8Note12Len As Integer
    Private Card8Note13Pos As Short
    Private Card8Note13Len As Integer
    Private Card8Note14Pos As Short
    Private Card8Note14Len As Integer
    Private Card8Note15Pos As Short
    Private Card8Note15Len As Integer

    ''' <summary>
    ''' Existing card 1 values with null padding removed, captured before they are overwritten so
    ''' they can be compared with the imported values and moved into the first card 7 ownership
    ''' slot.
    ''' </summary>
    Private UNOwnerName1 As String
    Private UNOwnerName2 As String
    Private UNDeedBook As String
    Private UNDeedPage As String
    Private UNDeedDate As String
    Private UNCard7SalesDate1 As String


    ' Universal Appraisal file definitions
    Private CrdTyp(50) As String
    ''' <summary>
    ''' Per-card item numbers stored as Object, so adding them to Integer offsets relies on late
    ''' binding; SeriesCardItem(1) is forced to 0 because card 1 has no SERIES_CARD entry.
    ''' </summary>
    Private PPN2Item(50) As Object
    Private SeriesCardItem(50) As Object
    ''' <summary>
    ''' Positions and widths for ten ownership slots and ten sales slots on card 7; index 1 is the
    ''' newest slot and index 0 is never filled.
    ''' </summary>
    Private Card7OwnerName1Pos(10) As Object
    Private Card7OwnerName1Len(10) As Object
    Private Card7OwnerName2Pos(10) As Object
    Private Card7OwnerName2Len(10) As Object
    Private Card7OwnerDeedDatePos(10) As Object
    Private Card7OwnerDeedBookPagePos(10) As Object
    Private Card7OwnerDeedBookPageLen(10) As Object
    Private Card7SalesAssessmentPos(10) As Object
    Private Card7SalesDatePos(10) As Object
    Private Card7SalesDeedBookPagePos(10) As Object
    Private Card7SalesDeedBookPageLen(10) As Object
    Private Card7SalesPricePos(10) As Object
    Private Card7SalesSourcePos(10) As Object
    Private Card7SalesTypePos(10) As Object
    Private Card7SalesValidityPos(10) As Object
    Private Card7SalesValidityLen(10) As Object

    ''' <summary>
    ''' Key passed to uv.GetCrd, built from the version and user suffixes and a fixed label.
    ''' </summary>
    Private Secur As String
    ''' <summary>
    ''' First byte of every multicard key, which is the set number, then the 3-byte PPN, a byte of 1
    ''' and the card number.
    ''' </summary>
    Private SetNbr As Integer
    ''' <summary>
    ''' KeyItm, KeyLen and KeyAtr come from uv.GetCrd; byte N of KeyLen gives the length of key N,
    ''' which is used to pad parcel IDs with nulls.
    ''' </summary>
    Private KeyItm As String
    Private KeyLen As String
    Private KeyAtr As String
    ''' <summary>
    ''' Number of cards returned by uv.GetCrd; it bounds the per-card INI reads, the record-length
    ''' table and the card creation loop.
    ''' </summary>
    Private TotTyp As Integer
    Private Msg As String
    Private SecErr As Integer
    Private ParcelKeyValue As String
    Private ParcelKeyLen As Integer
    Private ParcelKeyNum As Integer
    Private MaxSubCard As Integer
    Private MaxSubCardItem As Integer
    Private MaxKeyNum As Integer
    Private MaxFactors As Integer
    ''' <summary>
    ''' Length of one record in the factor-definition file, taken from system record 16.
    ''' </summary>
    Private FacRecLen As Integer
    Private FactorSize As Integer
    Private FactorType As Integer
    Private FactorPosition As Integer
    ''' <summary>
    ''' SysBuf holds one 4-byte system record; NDX1Buf (2 bytes) holds a relative record number from
    ''' the index file, and NDX2Buf holds the factor definition it points to.
    ''' </summary>
    Private FacRec As String
    Private SysBuf As String
    Private NDX1Buf As String
    Private NDX2Buf As String
    ''' <summary>
    ''' Card being worked on; it selects the database and buffers used by the B-record routines, and
    ''' it appears in the Btrieve and per-card INI messages in the catch block.
    ''' </summary>
    Private CardNum As Integer
    Private BFilNam As String
    ''' <summary>
    ''' Operation, key, key number and status of the last Btrv call; the Btrieve message in the
    ''' catch block reports BStat, BOper and CardNum.
    ''' </summary>
    Private BStat As Integer
    Private BOper As Integer
    Private BKey As String
    Private BKeyNbr As Integer
    ''' <summary>
    ''' Indexed by card number 1 to 9, element 0 unused; RecBuf is the working copy edited in place
    ''' with Mid, and DBuf is the buffer handed to BtrvCall.
    ''' </summary>
    Private UniversDB(9) As Btrv
    Private RecBuf(9) As String
    Private DBuf(9) As String
    ''' <summary>
    ''' Record length of each card from CrdTyp, passed to every BtrvCall for that card.
    ''' </summary>
    Private BRecLen(9) As Object
    Private startTime As Date
    Private endTime As Date

    ' Variables used in count of parcels updated/created
    Private MPComUpdated As Integer
    Private MPResUpdated As Integer
    Private MPComCreated As Integer
    Private MPResCreated As Integer
    Private MLParcelsUpdated As Integer
    Private MLParcelsNotFound As Integer
    ''' <summary>
    ''' completionStatus keeps the success text unless the run is stopped or an exception occurs;
    ''' the Finally block compares it with successMessage to tell the form whether the run
    ''' succeeded.
    ''' </summary>
    Private successMessage As String = "Munis update completed."
    Private completionStatus As String = successMessage
    ''' <summary>
    ''' Set by Cancel so the Finally block does not wait on a status update that may never finish.
    ''' </summary>
    Private userStop As Boolean

    ''' <summary>
    ''' Worker thread that runs MunisUpd; it is created with the instance and started once by Start.
    ''' </summary>
    Protected bgThread As New System.Threading.Thread(AddressOf MunisUpd)
    Delegate Sub showStatsHandler(ByVal phase As Integer)
    ''' <summary>
    ''' Delegate used to run setStatus asynchronously through BeginInvoke; statResults tracks the
    ''' last such call so showStats can throttle updates.
    ''' </summary>
    Private updateStats As New showStatsHandler(AddressOf setStatus)
    Private statResults As IAsyncResult
    ''' <summary>
    ''' System-parameter record number used by GetSysRecd and PutSysRecd; it must still hold the
    ''' record that was read when PutSysRecd runs.
    ''' </summary>
    Private R As Integer
    ''' <summary>
    ''' Copy of SysBuf as it was read, passed to PutSys together with the new contents.
    ''' </summary>
    Private OldSysBuf As String
    Private SavErr As Object = False   'TRUE if last write returned an error; FALSE otherwise

    ''' <summary>
    ''' Only stores the form and its routine library; all file and INI work waits until Start runs
    ''' MunisUpd on the worker thread.
    ''' </summary>
    Public Sub New(ByVal WinForm As MunisUpdForm)
        win = WinForm
        uv = win.Rtns
    End Sub

    ''' <summary>
    ''' Marks the thread as background so it does not keep the process alive, then starts MunisUpd;
    ''' calling Start a second time on the same instance throws, because a Thread cannot be
    ''' restarted.
    ''' </summary>
    Public Sub Start()
        bgThread.SetApartmentState(System.Threading.ApartmentState.MTA)
        bgThread.IsBackground = True
        bgThread.Start()
    End Sub

    ''' <summary>
    ''' Abort raises ThreadAbortException inside MunisUpd, which its first catch handles; userStop
    ''' then tells the Finally block to skip waiting on the pending status update.
    ''' </summary>
    Public Sub Cancel()
        bgThread.Abort()
        userStop = True
    End Sub

    '        ROUTINE:          MunisUpd
    '        DESCRIPTION:      Gets PPN, Match Key #1 and Account Number position and lengths from SYSTEM.INI file
    '                          Import from PARCEL file to Universal Appraisal Parcel master record

    Private Sub MunisUpd()

        ' Position and width of the card 8 note chosen by the legal line number in the second
        ' pass.
        Dim RmkLenPos As Integer
        Dim RmkLenLen As Integer
        ' Shown as the start time on every status display.
        startTime = Now
        Try

            ' Issue string registered with uv.ModuleRevision before any work starts.
            uv.Issu = "7.6.66.1"
            uv.ModuleRevision(54, uv.Issu)

90:         Secur = uv.z_ver & uv.z_user & "  Univers "
            SeriesCardNum = 1         'Assume card 1 begins the unit
            SetNbr = 1  ' We always look at the LCV set.
            userStop = False
            ' Every INI lookup below reads from SYSTEM.INI in the program's folder.
            Dim SysINI As String = uv.z_exe_path & "SYSTEM.INI"
            ' Each required CARD_1 item follows the same pattern: a missing or empty value (both
            ' compare equal to Nothing for a String) raises a code that the catch block turns into
            ' a named message. For example, -2147220401 minus vbObjectError (-2147221504) gives
            ' 1103, the PPN message. Val turns the text into an item number and yields 0 for
            ' non-numeric text.
            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "PPN")
            If TMP = Nothing Then
                Err.Raise(-2147220401)
            Else
                PPNItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "ACCOUNT_NUMBER")
            If TMP = Nothing Then
                Err.Raise(-2147220400)
            Else
                AccountNoItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "OWNER_NAME")
            If TMP = Nothing Then
                Err.Raise(-2147220399)
            Else
                OwnerName1Item = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "LAST_UPDATE")
            If TMP = Nothing Then
                Err.Raise(-2147220398)
            Else
                LastUpdateItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAP_LOT")
            If TMP = Nothing Then
                Err.Raise(-2147220397)
            Else
                MapLotItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "LCI")
            If TMP = Nothing Then
                Err.Raise(-2147220396)
            Else
                LCIItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_LAND_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220395)
            Else
                MaxLandCardItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_RES_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220394)
            Else
                MaxRBldCardItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_OBY_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220393)
            Else
                MaxRObyCardItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_CBLD_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220392)
            Else
                MaxCBldCardItem = Val(TMP)
            End If

            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_COBY_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220391)
            Else
                MaxCObyCardItem = Val(TMP)
            End If

            ' MaxSubCardItem is used only when a new parcel is created, to set the card 1 sub-card
            ' count to 1.
            TMP = uv.GetIniFileParm(SysINI, "CARD_1", "MAX_SUB_CARD")
            If TMP = Nothing Then
                Err.Raise(-2147220390)
            Else
                MaxSubCardItem = Val(TMP)
            End If

200:        uv.GetCrd(Secur, KeyItm, KeyLen, KeyAtr, TotTyp, CrdTyp, SecErr)   ' Get the key definition record for the set and the total number of cards.

            ' Each card needs PPN_2 in its own CARD_n section; Mid(Str(n), 2) drops the leading
            ' space that Str adds for positive numbers, so card 3 reads section "CARD_3".
            For CardIdx As Integer = 1 To TotTyp
                ' CardNum is kept in step with the loop so the missing-PPN_2 message can name the
                ' card.
                CardNum = CardIdx
                TMP = uv.GetIniFileParm(SysINI, "CARD_" & Mid(Str(CardIdx), 2), "PPN_2")
                If TMP = Nothing Then
                    Err.Raise(-2147220389)
                Else
                    PPN2Item(CardIdx) = Val(TMP)
                End If
            Next CardIdx

            ' Card 1 has no series card item, so the SERIES_CARD loop starts at card 2.
            SeriesCardItem(1) = 0
            For CardIdx As Integer = 2 To TotTyp
                CardNum = CardIdx
                TMP = uv.GetIniFileParm(SysINI, "CARD_" & Mid(Str(CardIdx), 2), "SERIES_CARD")
                If TMP = Nothing Then
                    Err.Raise(-2147220388)
                Else
                    SeriesCardItem(CardIdx) = Val(TMP)
                End If
            Next CardIdx

            ' The card 2 sequence number is optional; when it is absent, new card 2 records are
            ' written without it.
            TMP = uv.GetIniFileParm(SysINI, "CARD_2", "SEQUENCE_NUMBER")
            If TMP = Nothing Then
                'This is not an error as item not defined in system.ini for all systems
                SeqNoItem = 0
            Else
                SeqNoItem = Val(TMP)
            End If

300:
600:        For CardIdx As Integer = 1 To TotTyp
                ' Record length of each card comes from the first two characters of its CrdTyp
                ' entry; it sizes the padding of new records and every BtrvCall.
                BRecLen(CardIdx) = Routines.Convert_String_to_Integer(Left(CrdTyp(CardIdx), 2))
            Next CardIdx
610:        OpnSysPar()
            ' System record 16: its first byte plus 13 gives the factor record length, so a byte
            ' value of 7 gives 20-byte definitions.
            R = 16
            GetSysRecd()
            FacRecLen = Asc(Left(SysBuf, 1)) + 13   'Get factor record length
            ' Closes file number 1, opened by OpnSysPar; it is reopened each time a new PPN must
            ' be issued.
            FileClose(1)

620:        FileOpen(3, uv.z_data_path & "U020NA" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 2)
            ' FileGet with StringIsFixedLength True reads exactly Len(buffer) characters, so this
            ' 2-byte buffer and the FacRecLen-byte NDX2Buf decide how much each read takes.
            NDX1Buf = Space(2)  'Get rel record number for account number factor
630:        FileOpen(4, uv.z_data_path & "U020NF" & uv.z_ver & uv.z_user, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, FacRecLen)
            ' NDX2Buf is sized to one factor record so each FileGet from file 4 fills it exactly.
            NDX2Buf = Space(FacRecLen)  'Get account number position and length
640:        FileGet(3, NDX1Buf, 64 + AccountNoItem, True)
            ' Two-step lookup used for every field: index record (64 + item) in file 3 holds the
            ' record number of the field's definition in file 4. In that definition, byte 3 is a
            ' type code, byte 4 the width and bytes 5 and 6 the start position. For example,
            ' account number item 2 reads index record 66.
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            'make the following factor lookups universal so if the Munis Parcel#, OwnerName1, etc cards aren't the 1st cards in a series the position is verified
            AccountNoPos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            ' The code requires type code 1 here; any other code raises the "Unexpected data type
            ' ... for Parcel ID" message, which shows the code found.
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220385)
            End If
            AccountNoLen = Asc(Mid(NDX2Buf, 4, 1))

650:        'Get owner name position and length
            ' Owner name 1 follows the same pattern through its INI item number.
            FileGet(3, NDX1Buf, 64 + OwnerName1Item, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            OwnerName1Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220373)
            End If
            OwnerName1Len = Asc(Mid(NDX2Buf, 4, 1))

660:        'Get owner name 2 position and length
            ' Owner name 2 and 3, address 1, city, state, zip, deed book, deed page and deed date
            ' use fixed index records instead of INI items, and address 2 uses record 220.
            FileGet(3, NDX1Buf, 68, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            OwnerName2Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220372)
            End If
            OwnerName2Len = Asc(Mid(NDX2Buf, 4, 1))

670:        'Get owner name 3 position and length
            FileGet(3, NDX1Buf, 69, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            OwnerName3Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220371)
            End If
            OwnerName3Len = Asc(Mid(NDX2Buf, 4, 1))

680:        'Get owner address 1 position and length
            FileGet(3, NDX1Buf, 70, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            OwnerAddress1Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220370)
            End If
            OwnerAddress1Len = Asc(Mid(NDX2Buf, 4, 1))

690:        'Get owner address 2 position and length
            FileGet(3, NDX1Buf, 220, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            OwnerAddress2Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220369)
            End If
            OwnerAddress2Len = Asc(Mid(NDX2Buf, 4, 1))

700:        'Get city position and length
            FileGet(3, NDX1Buf, 71, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            CityPos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220368)
            End If
            CityLen = Asc(Mid(NDX2Buf, 4, 1))

710:        'Get state position and length
            FileGet(3, NDX1Buf, 72, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            StatePos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220367)
            End If
            StateLen = Asc(Mid(NDX2Buf, 4, 1))

720:        'Get zip code position and length
            FileGet(3, NDX1Buf, 73, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            ZipCodePos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220366)
            End If
            ZipCodeLen = Asc(Mid(NDX2Buf, 4, 1))

730:        'Get map lot position and length
            ' Map lot goes back to an INI item number, so its index record is 64 plus MapLotItem.
            FileGet(3, NDX1Buf, 64 + MapLotItem, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            MapLotPos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220365)
            End If
            MapLotLen = Asc(Mid(NDX2Buf, 4, 1))

740:        'Get deed book position and length
            FileGet(3, NDX1Buf, 74, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            DeedBookPos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220364)
            End If
            DeedBookLen = Asc(Mid(NDX2Buf, 4, 1))

750:        'Get deed page position and length
            FileGet(3, NDX1Buf, 75, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            DeedPagePos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220363)
            End If
            DeedPageLen = Asc(Mid(NDX2Buf, 4, 1))

760:        'Get deed date position
            FileGet(3, NDX1Buf, 76, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            DeedDatePos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            ' The deed date must have type code 4 and its width is not read; it is always read and
            ' written as an 8-byte double.
            If Asc(Mid(NDX2Buf, 3, 1)) <> 4 Then
                Err.Raise(-2147220362)
            End If

770:        'Get note 10 position and length
            FileGet(3, NDX1Buf, 1867, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            Card8Note10Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220361)
            End If
            Card8Note10Len = Asc(Mid(NDX2Buf, 4, 1))

780:        'Get card 8 note 12 position and length
            FileGet(3, NDX1Buf, 1869, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            Card8Note12Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220360)
            End If
            Card8Note12Len = Asc(Mid(NDX2Buf, 4, 1))

790:        'Get note 13 position and length
            FileGet(3, NDX1Buf, 1870, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            Card8Note13Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220359)
            End If
            Card8Note13Len = Asc(Mid(NDX2Buf, 4, 1))

800:        'Get note 14 position and length
            FileGet(3, NDX1Buf, 1871, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            Card8Note14Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220358)
            End If
            Card8Note14Len = Asc(Mid(NDX2Buf, 4, 1))

810:        'Get note 15 position and length
            FileGet(3, NDX1Buf, 1872, True)
            FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
            FileGet(4, NDX2Buf, FacRec, True)
            Card8Note15Pos = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
            If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                Err.Raise(-2147220357)
            End If
            Card8Note15Len = Asc(Mid(NDX2Buf, 4, 1))

            ' Each card 7 field family sits in a block of ten consecutive index records, one per
            ' slot, so owner name 1 for slot 3 is index record 1702 + 3 - 1 = 1704.
            For FacIdx As Integer = 1 To 10  'Up to 10 ownership records
                I = FacIdx
820:            FileGet(3, NDX1Buf, 1702 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7OwnerName1Pos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                    Err.Raise(-2147220356)
                End If
                Card7OwnerName1Len(FacIdx) = Asc(Mid(NDX2Buf, 4, 1))

830:            FileGet(3, NDX1Buf, 1712 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7OwnerName2Pos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                    Err.Raise(-2147220355)
                End If
                Card7OwnerName2Len(FacIdx) = Asc(Mid(NDX2Buf, 4, 1))

840:            FileGet(3, NDX1Buf, 1742 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7OwnerDeedDatePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                ' Fields checked against code 4 are later moved as 8 bytes, and those checked
                ' against code 5 as a single byte; only the fields checked against code 1 have
                ' their width read.
                If Asc(Mid(NDX2Buf, 3, 1)) <> 4 Then
                    Err.Raise(-2147220354)
                End If

850:            FileGet(3, NDX1Buf, 1752 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7OwnerDeedBookPagePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                    Err.Raise(-2147220353)
                End If
                Card7OwnerDeedBookPageLen(FacIdx) = Asc(Mid(NDX2Buf, 4, 1))

860:            FileGet(3, NDX1Buf, 1722 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesAssessmentPos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 4 Then
                    Err.Raise(-2147220352)
                End If

870:            FileGet(3, NDX1Buf, 1602 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesDatePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 4 Then
                    Err.Raise(-2147220351)
                End If

880:            FileGet(3, NDX1Buf, 1652 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesDeedBookPagePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                    Err.Raise(-2147220350)
                End If
                Card7SalesDeedBookPageLen(FacIdx) = Asc(Mid(NDX2Buf, 4, 1))

890:            FileGet(3, NDX1Buf, 1622 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesPricePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 4 Then
                    Err.Raise(-2147220349)
                End If

900:            FileGet(3, NDX1Buf, 1632 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesSourcePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 5 Then
                    Err.Raise(-2147220348)
                End If

910:            FileGet(3, NDX1Buf, 1612 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesTypePos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 5 Then
                    Err.Raise(-2147220347)
                End If

920:            FileGet(3, NDX1Buf, 1642 + FacIdx - 1, True)
                FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                FileGet(4, NDX2Buf, FacRec, True)
                Card7SalesValidityPos(FacIdx) = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                    Err.Raise(-2147220346)
                End If
                Card7SalesValidityLen(FacIdx) = Asc(Mid(NDX2Buf, 4, 1))
            Next FacIdx

930:        'open database files
            ' Opens card databases 1 to 9; if one fails, its entry is left as Nothing and the
            ' Finally block closes only the ones already opened.
            OpenBFile(1)
            OpenBFile(2)
            OpenBFile(3)
            OpenBFile(4)
            OpenBFile(5)
            OpenBFile(6)
            OpenBFile(7)
            OpenBFile(8)
            OpenBFile(9)

1000:       Using COMFile As New StreamReader(win.MunisParcelFile)
                'loop through each record in the Parcel file
                I = 0   'current record count
                ' win.Max and win.Pos drive the form's progress for the parcel pass, using the
                ' record count the form already holds.
                win.Max = win.ParcelRecords        'total record count
                MPComUpdated = 0
                MPResUpdated = 0
                MPComCreated = 0
                MPResCreated = 0

                ' ReadLine returns Nothing at end of stream, which ends the loop; an empty file
                ' therefore leaves all counters at zero.
                Dim ln As String = COMFile.ReadLine

                While ln IsNot Nothing
                    I += 1  'use 1 as first record number, instead of 0 for easier status reporting
                    ' Fixed-width layout: parcel ID 1-30, owner names at 31, 71 and 111 (40 each),
                    ' addresses at 151 and 181 (30 each), city 211-230, state 231-232, zip
                    ' 233-242, map lot 243-251, deed book 252-259, deed page 260-267, deed date
                    ' 268-277, sold amount 278-288, type 289, transaction date 290-299, source 300
                    ' and transaction code 301-308. Mid returns an empty string past the end of a
                    ' short line.
                    Dim MNParcelID As String = RTrim(Mid(ln, 1, 30))
                    Dim MNOwnerName1 As String = RTrim(Mid(ln, 31, 40))
                    Dim MNOwnerName2 As String = RTrim(Mid(ln, 71, 40))
                    Dim MNOwnerName3 As String = RTrim(Mid(ln, 111, 40))
                    Dim MNAddress1 As String = RTrim(Mid(ln, 151, 30))
                    Dim MNAddress2 As String = RTrim(Mid(ln, 181, 30))
                    Dim MNCity As String = RTrim(Mid(ln, 211, 20))
                    Dim MNState As String = RTrim(Mid(ln, 231, 2))
                    Dim MNZipCode As String = RTrim(Mid(ln, 233, 10))
                    ' Map lot and sold amount are trimmed on both sides, while the name and
                    ' address fields keep their leading spaces.
                    Dim MNMapLot As String = Trim(Mid(ln, 243, 9))
                    Dim MNDeedBook As String = RTrim(Mid(ln, 252, 8))
                    Dim MNDeedPage As String = RTrim(Mid(ln, 260, 8))
                    Dim MNDeedDate As String = RTrim(Mid(ln, 268, 10))
                    Dim MNSoldAmt As String = Trim(Mid(ln, 278, 11))
                    Dim MNType As String = Mid(ln, 289, 1)
                    Dim MNTranDate As String = Trim(Mid(ln, 290, 10))
                    Dim MNSrc As String = Mid(ln, 300, 1)
                    Dim MNTranCode As String = Trim(Mid(ln, 301, 8))
                    Dim AcctType As String
                    Dim ApprBasis As Integer
                    Dim CopyNames As Boolean
                    Dim CopySales As Boolean

                    ' A 10-character date in MM/DD/YYYY form is rearranged to YYYYMMDD so it can
                    ' be compared with the stored value and turned into a number; any other length
                    ' becomes empty, which Val later reads as 0.
                    If Len(MNDeedDate) = 10 Then
                        MNDeedDate = Right(MNDeedDate, 4) & Left(MNDeedDate, 2) & Mid(MNDeedDate, 4, 2)
                    Else
                        MNDeedDate = ""
                    End If

                    ' Type letters B, E and U mark a commercial account and anything else,
                    ' including blank, a residential one; the letter is written to the card 1 LCI
                    ' field of new parcels and decides which counters and cards are used.
                    Select Case UCase(MNType)
                        Case "B", "E", "U"
                            AcctType = "C"
                        Case Else
                            AcctType = "R"
                    End Select

                    ' The first two letters of the transaction code pick a number from 1 to 14,
                    ' and unknown codes give 0; for example "QC..." gives 11. The number is stored
                    ' as one character in the sales source of card 7 slot 1.
                    Select Case Left(UCase(MNTranCode), 2)
                        Case "BU"
                            ApprBasis = 1
                        Case "SE"
                            ApprBasis = 2
                        Case "AG"
                            ApprBasis = 3
                        Case "DE"
                            ApprBasis = 4
                        Case "OT"
                            ApprBasis = 5
                        Case "CO"
                            ApprBasis = 6
                        Case "DM"
                            ApprBasis = 7
                        Case "LI"
                            ApprBasis = 8
                        Case "MA"
                            ApprBasis = 9
                        Case "ME"
                            ApprBasis = 10
                        Case "QC"
                            ApprBasis = 11
                        Case "RE"
                            ApprBasis = 12
                        Case "UN"
                            ApprBasis = 13
                        Case "WI"
                            ApprBasis = 14
                        Case Else
                            ApprBasis = 0
                    End Select

                    CardNum = 1 'LookUpBKey starts looking at the current card to the end
                    ' Card 1 is searched by key 2 with the parcel ID padded with nulls to the key
                    ' length from KeyLen; an ID longer than that length is passed through
                    ' unchanged.
                    ParcelKeyNum = 2
                    ParcelKeyValue = MNParcelID

                    ' Add NULL characters to end of ParcelKeyValue to fill to ParcelKeyLen
                    ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                    ' For example, with a key length of 12 the ID "A-1" becomes "A-1" followed by
                    ' nine null characters.
                    If ParcelKeyLen > Len(ParcelKeyValue) Then
                        ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                    End If

                    ' Status 0 means the parcel exists and RecBuf(1) now holds it, status 4 leads
                    ' into the creation path, and any other status raises the Btrieve message.
                    ReadBRecord()
                    If BStat <> 0 And Not (BStat = 4) Then
                        Err.Raise(-2147220402)
                    End If
                    If BStat = 4 Then

                        ' The padded parcel key is kept because ParcelKeyValue is overwritten
                        ' while the new cards are inserted, and card 1 is read again with it
                        ' afterwards.
                        Dim SavedKey As String = ParcelKeyValue
                        ' System record 11 holds the PPN limit and record 12 the last PPN issued;
                        ' file 1 stays open until the new PPN has been written back.
                        OpnSysPar()
                        R = 11
                        GetSysRecd()
                        ' The three bytes are reversed and a null is appended before conversion,
                        ' so the first stored byte is treated as the highest-order byte, matching
                        ' the carry order used when the PPN is incremented.
                        MaxPPN = Routines.Convert_String_to_True_Integer(Mid(SysBuf, 3, 1) & Mid(SysBuf, 2, 1) & Left(SysBuf, 1) & vbNullChar)
                        R = 12
                        GetSysRecd()

                        ' The raw 3-byte form is kept because the increment below works on bytes,
                        ' not on the integer.
                        LastPPNStr = Mid(SysBuf, 1, 3)
                        LastPPN = Routines.Convert_String_to_True_Integer(Right(LastPPNStr, 1) & Mid(LastPPNStr, 2, 1) & Left(LastPPNStr, 1) & vbNullChar)

                        ' No new PPN is issued once the last one has reached the limit; the catch
                        ' block reports the limit.
                        If LastPPN >= MaxPPN Then
                            Err.Raise(-2147220387)
                        End If

                        ' -- Find highest PPN in file at this point in the process --
                        GetHighPPN()
                        ' If the card file already holds a PPN above the stored last PPN, the run
                        ' stops rather than issue a number that may already exist.
                        If LastPPN < EndPPN Then
                            Err.Raise(-2147220386)
                        End If

                        ' Adds one to the 3-byte PPN with carry, starting at byte 3: a byte below
                        ' 255 is incremented and the loop stops, while a byte of 255 becomes null
                        ' and the carry moves left. For example, bytes 0, 1, 255 become 0, 2, 0.
                        NxtPPN = LastPPNStr
                        For ByteIdx As Integer = 3 To 1 Step -1
                            If Mid(NxtPPN, ByteIdx, 1) < Chr(255) Then
                                Mid(NxtPPN, ByteIdx, 1) = Chr(Asc(Mid(NxtPPN, ByteIdx, 1)) + 1)
                                Exit For
                            Else
                                Mid(NxtPPN, ByteIdx, 1) = vbNullChar
                            End If
                        Next ByteIdx

                        ' PPNum is the integer form of the new PPN; it is written as the 4-byte
                        ' PPN_2 field of every new card, and its text goes into ErrKey.
                        PPN = NxtPPN
                        PPNum = Routines.Convert_String_to_True_Integer(Right(PPN, 1) & Mid(PPN, 2, 1) & Left(PPN, 1) & vbNullChar)
                        ErrKey = Mid(Str(PPNum), 2)
                        ' R still holds 12 from the earlier read, so PutSysRecd writes the new PPN
                        ' back to system record 12, with OldSysBuf holding that record as it was
                        ' read.
                        Mid(SysBuf, 1, 3) = PPN
                        PutSysRecd()
                        FileClose(1)  'Close the LCV file just updated.

2000:                   For CardIdx As Integer = TotTyp To 1 Step -1
                            ' Cards are inserted from the highest number down, so the card 1
                            ' record is the last one created for the parcel.
                            CardNum = CardIdx
                            Dim DoNextCard As Boolean = True
                            ' Cards 3 and 4 are created only for residential accounts and cards 5
                            ' and 6 only for commercial ones; every other card is always created.
                            If CardNum = 3 Or CardNum = 4 Then
                                If AcctType <> "R" Then
                                    DoNextCard = False
                                End If
                            End If

                            If CardNum = 5 Or CardNum = 6 Then
                                If AcctType <> "C" Then
                                    DoNextCard = False
                                End If
                            End If

2010:                       If DoNextCard = True Then
                                ' New records are inserted under key 1: for card 1 that is the
                                ' 3-byte PPN, and for the other cards the 6-byte multicard key.
                                ParcelKeyNum = 1
                                'navigate to the relative record for that card which has the PARCEL Master IDs
2020:                           If CardNum = 1 Then
                                    ' The card 1 record starts with the 3-byte PPN and is
                                    ' null-filled to its record length, which is why 3 is
                                    ' subtracted from BRecLen.
                                    ParcelKeyValue = PPN
                                    RecBuf(CardNum) = ParcelKeyValue + StrDup(BRecLen(CardNum) - 3, vbNullChar)
                                    ' Item 2 is used directly as the parcel ID field, and its
                                    ' width comes from byte 2 of KeyLen, the same width used when
                                    ' searching by key 2.
                                    Dim FactorItem As Integer = 2
                                    Dim FactorValue As String = MNParcelID
                                    Dim FactorLen As Integer
                                    FileGet(3, NDX1Buf, 64 + FactorItem, True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                                        Err.Raise(-2147220385)
                                    End If

                                    ' Add NULL characters to end of FactorValue to fill to FactorLen
                                    FactorLen = Asc(Mid(KeyLen, FactorItem, 1))
                                    If FactorLen > Len(FactorValue) Then
                                        FactorValue = FactorValue & StrDup(FactorLen - Len(FactorValue), vbNullChar)
                                    End If
                                    ' The Mid statement replaces at most FactorLen characters, so
                                    ' an ID longer than the key width is cut to fit here.
                                    Mid(RecBuf(CardNum), FactorPosition, FactorLen) = FactorValue

2030:                               FileGet(3, NDX1Buf, 64 + PPN2Item(1), True)
                                    ' PPN_2 on card 1 must have type code 9; it receives the
                                    ' 4-byte integer form of the new PPN.
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then
                                        Err.Raise(-2147220384)
                                    End If
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Mid(RecBuf(CardNum), FactorPosition, 4) = Routines.Convert_True_Integer_to_String(PPNum)

2040:                               FileGet(3, NDX1Buf, 64 + LastUpdateItem, True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Select Case Asc(Mid(NDX2Buf, 3, 1))
                                        Case 4
                                            ' DateString gives the system date as MM-dd-yyyy; it
                                            ' is rearranged to yyyyMMdd and stored as an 8-byte
                                            ' double in the last-update field.
                                            TMPNEW = Right(DateString, 4) & Left(DateString, 2) & Mid(DateString, 4, 2)
                                            Mid(RecBuf(CardNum), FactorPosition, 8) = Routines.Convert_Double_to_String(Val(TMPNEW))
                                        Case Else
                                            Err.Raise(-2147220383)
                                    End Select

2050:                               FileGet(3, NDX1Buf, 64 + LCIItem, True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    ' The LCI field must have type code 1 and receives the
                                    ' one-letter account type, "C" or "R".
                                    If Asc(Mid(NDX2Buf, 3, 1)) <> 1 Then
                                        Err.Raise(-2147220382)
                                    End If
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Mid(RecBuf(CardNum), FactorPosition, 1) = AcctType

2060:                               FileGet(3, NDX1Buf, 64 + MaxSubCardItem, True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    ' Each count field here accepts one of two type codes: with
                                    ' code 2 it gets a 2-byte integer 1, with code 7 a single byte
                                    ' of 1, and any other code raises that field's type message.
                                    ' The land, building and outbuilding counts below follow the
                                    ' same rule.
                                    Select Case Asc(Mid(NDX2Buf, 3, 1))
                                        Case 2
                                            Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                        Case 7
                                            Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                        Case Else
                                            Err.Raise(-2147220381)
                                    End Select

2070:                               FileGet(3, NDX1Buf, 64 + MaxLandCardItem, True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Select Case Asc(Mid(NDX2Buf, 3, 1))
                                        Case 2
                                            Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                        Case 7
                                            Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                        Case Else
                                            Err.Raise(-2147220380)
                                    End Select

2080:                               If AcctType = "R" Then
                                        ' Residential parcels set the residential building and
                                        ' outbuilding counts, and commercial parcels set the
                                        ' commercial ones in the Else branch, matching the cards
                                        ' created for each type.
                                        FileGet(3, NDX1Buf, 64 + MaxRBldCardItem, True)
                                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                        FileGet(4, NDX2Buf, FacRec, True)
                                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                                            Case 2
                                                Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                            Case 7
                                                Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                            Case Else
                                                Err.Raise(-2147220379)
                                        End Select

2090:                                   FileGet(3, NDX1Buf, 64 + MaxRObyCardItem, True)
                                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                        FileGet(4, NDX2Buf, FacRec, True)
                                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                                            Case 2
                                                Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                            Case 7
                                                Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                            Case Else
                                                Err.Raise(-2147220378)
                                        End Select
2100:
                                    Else
                                        FileGet(3, NDX1Buf, 64 + MaxCBldCardItem, True)
                                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                        FileGet(4, NDX2Buf, FacRec, True)
                                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                                            Case 2
                                                Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                            Case 7
                                                Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                            Case Else
                                                Err.Raise(-2147220377)
                                        End Select

2110:                                   FileGet(3, NDX1Buf, 64 + MaxCObyCardItem, True)
                                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                        FileGet(4, NDX2Buf, FacRec, True)
                                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                        Select Case Asc(Mid(NDX2Buf, 3, 1))
                                            Case 2
                                                Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                            Case 7
                                                Mid(RecBuf(CardNum), FactorPosition, 1) = Chr(1)
                                            Case Else
                                                Err.Raise(-2147220376)
                                        End Select
                                    End If

                                    ' Inserts card 1 last; a non-zero status raises the Btrieve
                                    ' message with CardNum 1.
                                    CreateBRecord()
2120:
                                Else
                                    'MultiCard
                                    ParcelKeyValue = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)

                                    ' Add NULL characters to end of the record
                                    RecBuf(CardNum) = ParcelKeyValue + StrDup(BRecLen(CardNum) - 6, vbNullChar)
2130:                               FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + PPN2Item(CardNum), True)
                                    ' Index records for card N start 256 * (N - 1) after those of
                                    ' card 1, so card 3 with PPN_2 item 10 reads index record 64 +
                                    ' 512 + 10 = 586.
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    If Asc(Mid(NDX2Buf, 3, 1)) <> 9 Then
                                        Err.Raise(-2147220384)
                                    End If
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Mid(RecBuf(CardNum), FactorPosition, 4) = Routines.Convert_True_Integer_to_String(PPNum)

2140:                               FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + SeriesCardItem(CardNum), True)
                                    FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                    FileGet(4, NDX2Buf, FacRec, True)
                                    ' The series card field must have type code 2 and is set to 1
                                    ' in every new multicard record.
                                    If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then
                                        Err.Raise(-2147220375)
                                    End If
                                    FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                    Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)

                                    'Note - it's good to throw an exception but if this data is not requested it's far better just to skip it.
                                    If CardNum = 2 And SeqNoItem > 0 Then
2150:                                   FileGet(3, NDX1Buf, 64 + 256 * (CardNum - 1) + SeqNoItem, True)
                                        ' Only card 2 gets a sequence number, and only when
                                        ' SEQUENCE_NUMBER is configured; it is also set to 1.
                                        FacRec = Routines.Convert_String_to_Integer(NDX1Buf)
                                        FileGet(4, NDX2Buf, FacRec, True)
                                        If Asc(Mid(NDX2Buf, 3, 1)) <> 2 Then
                                            Err.Raise(-2147220374)
                                        End If

                                        FactorPosition = Routines.Convert_String_to_Integer(Mid(NDX2Buf, 5, 2))
                                        Mid(RecBuf(CardNum), FactorPosition, 2) = Routines.Convert_Integer_to_String(1)
                                    End If
                                    ' Inserts the multicard record; the record carries its 6-byte
                                    ' key at the start, followed by nulls, apart from the fields
                                    ' set above.
                                    CreateBRecord()

                                End If
                            End If
                        Next CardIdx

                        'Re-read 1st card record now that the card 3, 4, 5 & 6 records know the PPN
                        CardNum = 1
                        ' Card 1 is read back by its padded parcel key so that RecBuf(1) holds the
                        ' stored record; this time status 4 is also treated as an error.
                        ParcelKeyNum = 2
                        ParcelKeyValue = SavedKey
                        ReadBRecord()
                        If BStat <> 0 Then
                            Err.Raise(-2147220402)
                        End If

                        ' Created parcels skip the comparison step, so CopyNames and CopySales
                        ' stay False for them.
                        ParcelCreated = True

                        If AcctType = "C" Then
                            MPComCreated += 1
                        Else
                            MPResCreated += 1
                        End If

                    Else
                        ' An existing parcel is counted as updated before anything is compared,
                        ' whether or not any value actually changes.
                        ParcelCreated = False
                        If AcctType = "C" Then
                            MPComUpdated += 1
                        Else
                            MPResUpdated += 1
                        End If
                    End If

2200:               PPN = Mid(RecBuf(CardNum), 1, 3)

                    ' CardNum is still 1 on both paths, so the PPN is taken from card 1; cards 7
                    ' and 8 must both exist under that PPN, otherwise the Btrieve message is
                    ' raised.
                    CardNum = 7
                    ParcelKeyNum = 1
                    ParcelKeyValue = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)
                    ReadBRecord()
                    If BStat <> 0 Then
                        Err.Raise(-2147220402)
                    End If

                    CardNum = 8
                    ParcelKeyNum = 1
                    ParcelKeyValue = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)
                    ReadBRecord()
                    If BStat <> 0 Then
                        Err.Raise(-2147220402)
                    End If

                    'Compare the existing owner names, deed and sale with the imported values
2300:               CopyNames = False : CopySales = False
                    ' Only existing parcels are compared with the imported line; a new parcel has
                    ' no earlier owner or sale to keep.
                    If ParcelCreated = False Then
                        CardNum = 1
                        ' Each field is cut at its first null, and appending a null first
                        ' guarantees InStr finds one: "SMITH" plus two nulls gives "SMITH", and a
                        ' field with no null is kept whole.
                        TMP = Mid(RecBuf(CardNum), OwnerName1Pos, OwnerName1Len)
                        UNOwnerName1 = Left(TMP, InStr(TMP & vbNullChar, vbNullChar) - 1)
                        TMP = Mid(RecBuf(CardNum), OwnerName2Pos, OwnerName2Len)
                        UNOwnerName2 = Left(TMP, InStr(TMP & vbNullChar, vbNullChar) - 1)
                        TMP = Mid(RecBuf(CardNum), DeedBookPos, DeedBookLen)
                        UNDeedBook = Left(TMP, InStr(TMP & vbNullChar, vbNullChar) - 1)
                        TMP = Mid(RecBuf(CardNum), DeedPagePos, DeedPageLen)
                        UNDeedPage = Left(TMP, InStr(TMP & vbNullChar, vbNullChar) - 1)
                        TMP = Mid(RecBuf(CardNum), DeedDatePos, 8)
                        ' The stored date double is turned to text, and Mid drops the leading
                        ' space that Str adds; 0 becomes an empty string, so it matches an
                        ' imported blank date.
                        UNDeedDate = Mid(Str(Routines.Convert_String_to_Double(TMP)), 2)
                        If Val(UNDeedDate) = 0 Then
                            UNDeedDate = ""
                        End If

                        CardNum = 7
                        ' Reads the date of the newest sale, card 7 slot 1, to decide whether this
                        ' deed has already been recorded as a sale.
                        TMP = Mid(RecBuf(CardNum), Card7SalesDatePos(1), 8)
                        UNCard7SalesDate1 = Mid(Str(Routines.Convert_String_to_Double(TMP)), 2)
                        If Val(UNCard7SalesDate1) = 0 Then
                            UNCard7SalesDate1 = ""
                        End If

                        ' Names, deed book and deed page are compared without regard to case; any
                        ' difference in them or in the deed date means a new owner record.
                        If UCase(UNOwnerName1) <> UCase(MNOwnerName1) Then
                            CopyNames = True
                        End If

                        If UCase(UNOwnerName2) <> UCase(MNOwnerName2) Then
                            CopyNames = True
                        End If

                        If UCase(UNDeedBook) <> UCase(MNDeedBook) Then
                            CopyNames = True
                        End If

                        If UCase(UNDeedPage) <> UCase(MNDeedPage) Then
                            CopyNames = True
                        End If

                        ' Both sides are YYYYMMDD text or empty, so a plain string comparison is
                        ' enough.
                        If UNDeedDate <> MNDeedDate Then
                            CopyNames = True
                        End If

                        ' A new sale is added only when the sold amount is positive and the deed
                        ' date differs from the newest stored sale date.
                        If Val(MNSoldAmt) > 0 Then
                            If UNCard7SalesDate1 <> MNDeedDate Then
                                CopySales = True
                            End If
                        End If

                    End If

                    'Move the ownership records down one place
2400:               If CopyNames = True Then
                        CardNum = 7
                        ' Copies slot 9 to 10, then 8 to 9, down to 1 to 2; going downward copies
                        ' each slot before it is overwritten. Slot 10's old contents are lost, and
                        ' slot 1 keeps its old values until the saved card 1 owner is written
                        ' there.
                        For OwnerIdx As Integer = 9 To 1 Step -1
                            TMP = Mid(RecBuf(CardNum), Card7OwnerName1Pos(OwnerIdx), Card7OwnerName1Len(OwnerIdx))
                            Mid(RecBuf(CardNum), Card7OwnerName1Pos(OwnerIdx + 1), Card7OwnerName1Len(OwnerIdx + 1)) = TMP
                            TMP = Mid(RecBuf(CardNum), Card7OwnerName2Pos(OwnerIdx), Card7OwnerName2Len(OwnerIdx))
                            Mid(RecBuf(CardNum), Card7OwnerName2Pos(OwnerIdx + 1), Card7OwnerName2Len(OwnerIdx + 1)) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7OwnerDeedDatePos(OwnerIdx), 8)
                            Mid(RecBuf(CardNum), Card7OwnerDeedDatePos(OwnerIdx + 1), 8) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7OwnerDeedBookPagePos(OwnerIdx), Card7OwnerDeedBookPageLen(OwnerIdx))
                            Mid(RecBuf(CardNum), Card7OwnerDeedBookPagePos(OwnerIdx + 1), Card7OwnerDeedBookPageLen(OwnerIdx + 1)) = TMP
                        Next OwnerIdx
                    End If

                    'Move the sales records down one place
2500:               If CopySales = True Then
                        ' Shifts the sales slots down one place in the same descending order, so
                        ' slot 10 is dropped and slot 1 is left free for the new sale.
                        CardNum = 7
                        For SaleIdx As Integer = 9 To 1 Step -1
                            TMP = Mid(RecBuf(CardNum), Card7SalesAssessmentPos(SaleIdx), 8)
                            Mid(RecBuf(CardNum), Card7SalesAssessmentPos(SaleIdx + 1), 8) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesDatePos(SaleIdx), 8)
                            Mid(RecBuf(CardNum), Card7SalesDatePos(SaleIdx + 1), 8) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesDeedBookPagePos(SaleIdx), Card7SalesDeedBookPageLen(SaleIdx))
                            Mid(RecBuf(CardNum), Card7SalesDeedBookPagePos(SaleIdx + 1), Card7SalesDeedBookPageLen(SaleIdx + 1)) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesPricePos(SaleIdx), 8)
                            Mid(RecBuf(CardNum), Card7SalesPricePos(SaleIdx + 1), 8) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesSourcePos(SaleIdx), 1)
                            Mid(RecBuf(CardNum), Card7SalesSourcePos(SaleIdx + 1), 1) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesTypePos(SaleIdx), 1)
                            Mid(RecBuf(CardNum), Card7SalesTypePos(SaleIdx + 1), 1) = TMP

                            TMP = Mid(RecBuf(CardNum), Card7SalesValidityPos(SaleIdx), Card7SalesValidityLen(SaleIdx))
                            Mid(RecBuf(CardNum), Card7SalesValidityPos(SaleIdx + 1), Card7SalesValidityLen(SaleIdx + 1)) = TMP
                        Next SaleIdx
                        ' Slot 1 assessment, type and validity are cleared here; its date, price,
                        ' source and book/page are overwritten below, because CopySales is set
                        ' only when the sold amount is positive.
                        Mid(RecBuf(CardNum), Card7SalesAssessmentPos(1), 8) = StrDup(8, vbNullChar)
                        Mid(RecBuf(CardNum), Card7SalesTypePos(1), 1) = vbNullChar
                        Mid(RecBuf(CardNum), Card7SalesValidityPos(1), Card7SalesValidityLen(1)) = StrDup(Card7SalesValidityLen(1), vbNullChar)
                    End If

2600:               CardNum = 1
                    ' Each card 1 field is null-padded or cut to its defined width; with a width
                    ' of 10, "ABC" becomes "ABC" plus seven nulls, and a 14-character value keeps
                    ' its first 10 characters.
                    If Len(MNParcelID) < AccountNoLen Then
                        TMP = MNParcelID & StrDup(AccountNoLen - Len(MNParcelID), vbNullChar)
                    Else
                        TMP = Left(MNParcelID, AccountNoLen)
                    End If
                    ' The parcel ID is written to the account number field, which is the same
                    ' field that card 1's key 2 is built from when the record is written.
                    Mid(RecBuf(CardNum), AccountNoPos, AccountNoLen) = TMP

                    If Len(MNOwnerName1) < OwnerName1Len Then
                        TMP = MNOwnerName1 & StrDup(OwnerName1Len - Len(MNOwnerName1), vbNullChar)
                    Else
                        TMP = Left(MNOwnerName1, OwnerName1Len)
                    End If
                    Mid(RecBuf(CardNum), OwnerName1Pos, OwnerName1Len) = TMP

                    If Len(MNOwnerName2) < OwnerName2Len Then
                        TMP = MNOwnerName2 & StrDup(OwnerName2Len - Len(MNOwnerName2), vbNullChar)
                    Else
                        TMP = Left(MNOwnerName2, OwnerName2Len)
                    End If
                    Mid(RecBuf(CardNum), OwnerName2Pos, OwnerName2Len) = TMP

                    If Len(MNOwnerName3) < OwnerName3Len Then
                        TMP = MNOwnerName3 & StrDup(OwnerName3Len - Len(MNOwnerName3), vbNullChar)
                    Else
                        TMP = Left(MNOwnerName3, OwnerName3Len)
                    End If
                    Mid(RecBuf(CardNum), OwnerName3Pos, OwnerName3Len) = TMP

                    If Len(MNAddress1) < OwnerAddress1Len Then
                        TMP = MNAddress1 & StrDup(OwnerAddress1Len - Len(MNAddress1), vbNullChar)
                    Else
                        TMP = Left(MNAddress1, OwnerAddress1Len)
                    End If
                    Mid(RecBuf(CardNum), OwnerAddress1Pos, OwnerAddress1Len) = TMP

                    If Len(MNAddress2) < OwnerAddress2Len Then
                        TMP = MNAddress2 & StrDup(OwnerAddress2Len - Len(MNAddress2), vbNullChar)
                    Else
                        TMP = Left(MNAddress2, OwnerAddress2Len)
                    End If
                    Mid(RecBuf(CardNum), OwnerAddress2Pos, OwnerAddress2Len) = TMP

                    If Len(MNCity) < CityLen Then
                        TMP = MNCity & StrDup(CityLen - Len(MNCity), vbNullChar)
                    Else
                        TMP = Left(MNCity, CityLen)
                    End If
                    Mid(RecBuf(CardNum), CityPos, CityLen) = TMP

                    If Len(MNState) < StateLen Then
                        TMP = MNState & StrDup(StateLen - Len(MNState), vbNullChar)
                    Else
                        TMP = Left(MNState, StateLen)
                    End If
                    Mid(RecBuf(CardNum), StatePos, StateLen) = TMP

                    If Len(MNZipCode) < ZipCodeLen Then
                        TMP = MNZipCode & StrDup(ZipCodeLen - Len(MNZipCode), vbNullChar)
                    Else
                        TMP = Left(MNZipCode, ZipCodeLen)
                    End If
                    Mid(RecBuf(CardNum), ZipCodePos, ZipCodeLen) = TMP

                    If Len(MNMapLot) < MapLotLen Then
                        TMP = MNMapLot & StrDup(MapLotLen - Len(MNMapLot), vbNullChar)
                    Else
                        TMP = Left(MNMapLot, MapLotLen)
                    End If
                    Mid(RecBuf(CardNum), MapLotPos, MapLotLen) = TMP


                    If Len(MNDeedBook) < DeedBookLen Then
                        TMP = MNDeedBook & StrDup(DeedBookLen - Len(MNDeedBook), vbNullChar)
                    Else
                        TMP = Left(MNDeedBook, DeedBookLen)
                    End If
                    Mid(RecBuf(CardNum), DeedBookPos, DeedBookLen) = TMP

                    If Len(MNDeedPage) < DeedPageLen Then
                        TMP = MNDeedPage & StrDup(DeedPageLen - Len(MNDeedPage), vbNullChar)
                    Else
                        TMP = Left(MNDeedPage, DeedPageLen)
                    End If
                    Mid(RecBuf(CardNum), DeedPagePos, DeedPageLen) = TMP

                    ' An empty or unusable deed date gives Val of 0, so the field is stored as
                    ' zero.
                    TMP = Routines.Convert_Double_to_String(Val(MNDeedDate))
                    Mid(RecBuf(CardNum), DeedDatePos, 8) = TMP

                    CardNum = 8
                    ' The transaction date goes to note 10 as trimmed text, not in the YYYYMMDD
                    ' form used for deed dates.
                    If Len(MNTranDate) < Card8Note10Len Then
                        TMP = MNTranDate & StrDup(Card8Note10Len - Len(MNTranDate), vbNullChar)
                    Else
                        TMP = Left(MNTranDate, Card8Note10Len)
                    End If
                    Mid(RecBuf(CardNum), Card8Note10Pos, Card8Note10Len) = TMP

                    ' Sales and ownership history below are written into the card 7 record that
                    ' was read earlier for this parcel.
                    CardNum = 7
2700:               If Val(MNSoldAmt) > 0 AndAlso (ParcelCreated = True Or CopySales = True) Then
                        ' The new sale takes the deed date as its sale date and the sold amount as
                        ' its price; new parcels get it whenever the amount is positive, and
                        ' existing parcels only when the sales history was shifted.
                        TMP = Routines.Convert_Double_to_String(Val(MNDeedDate))
                        Mid(RecBuf(CardNum), Card7SalesDatePos(1), 8) = TMP

                        TMP = Routines.Convert_Double_to_String(Val(MNSoldAmt))
                        Mid(RecBuf(CardNum), Card7SalesPricePos(1), 8) = TMP

                        ' Stores the number chosen from the transaction code prefix as one
                        ' character, 0 when the prefix was not recognised.
                        Mid(RecBuf(CardNum), Card7SalesSourcePos(1), 1) = Chr(ApprBasis)

                        ' Deed Book & Page
                        Dim SalesBookPage As String = MNDeedBook & "/" & MNDeedPage
                        ' Book and page are joined with a slash, so book "123" and page "45" give
                        ' "123/45", then null-padded or cut to the slot width.
                        If Len(SalesBookPage) < Card7SalesDeedBookPageLen(1) Then
                            TMP = SalesBookPage + StrDup(Card7SalesDeedBookPageLen(1) - Len(SalesBookPage), vbNullChar)
                        Else
                            TMP = Left(SalesBookPage, Card7SalesDeedBookPageLen(1))
                        End If
                        Mid(RecBuf(CardNum), Card7SalesDeedBookPagePos(1), Card7SalesDeedBookPageLen(1)) = TMP

                    End If

                    'Copy previous owner names to first ownership record if ownership records were moved
2800:               If CopyNames = True Then
                        ' The previous card 1 owner, deed date and book/page, captured before card
                        ' 1 was overwritten, become ownership slot 1 on card 7.
                        If Len(UNOwnerName1) < Card7OwnerName1Len(1) Then
                            TMP = UNOwnerName1 + StrDup(Card7OwnerName1Len(1) - Len(UNOwnerName1), vbNullChar)
                        Else
                            TMP = Left(UNOwnerName1, Card7OwnerName1Len(1))
                        End If
                        Mid(RecBuf(CardNum), Card7OwnerName1Pos(1), Card7OwnerName1Len(1)) = TMP

                        If Len(UNOwnerName2) < Card7OwnerName2Len(1) Then
                            TMP = UNOwnerName2 + StrDup(Card7OwnerName2Len(1) - Len(UNOwnerName2), vbNullChar)
                        Else
                            TMP = Left(UNOwnerName2, Card7OwnerName2Len(1))
                        End If
                        Mid(RecBuf(CardNum), Card7OwnerName2Pos(1), Card7OwnerName2Len(1)) = TMP

                        TMP = Routines.Convert_Double_to_String(Val(UNDeedDate))
                        Mid(RecBuf(CardNum), Card7OwnerDeedDatePos(1), 8) = TMP

                        'Deed Book & Page
                        Dim OwnerBookPage As String = UNDeedBook & "/" & UNDeedPage
                        If Len(OwnerBookPage) < Card7OwnerDeedBookPageLen(1) Then
                            TMP = OwnerBookPage + StrDup(Card7OwnerDeedBookPageLen(1) - Len(OwnerBookPage), vbNullChar)
                        Else
                            TMP = Left(OwnerBookPage, Card7OwnerDeedBookPageLen(1))
                        End If
                        Mid(RecBuf(CardNum), Card7OwnerDeedBookPagePos(1), Card7OwnerDeedBookPageLen(1)) = TMP
                    End If

                    'Write the modified records
2900:               CardNum = 1
                    ' Card 1 is written back under key 2 built from its account number field, and
                    ' cards 7 and 8 under key 1 taken from the first six bytes of each record; any
                    ' non-zero status raises the Btrieve message.
                    ParcelKeyNum = 2
                    ParcelKeyValue = Mid(RecBuf(CardNum), AccountNoPos, AccountNoLen)
                    WriteBRecord()
                    CardNum = 7
                    ParcelKeyNum = 1
                    ParcelKeyValue = Mid(RecBuf(CardNum), 1, 6)
                    WriteBRecord()
                    CardNum = 8
                    ParcelKeyNum = 1
                    ParcelKeyValue = Mid(RecBuf(CardNum), 1, 6)
                    WriteBRecord()

                    ' Progress follows the input line number, and showStats may skip this display
                    ' if the previous one is still running.
                    win.Pos = I
                    showStats(1)
                    ' The next line is read only after all three records are written, so an error
                    ' leaves the current line unfinished and the remaining lines unread.
                    ln = COMFile.ReadLine

                End While
                COMFile.Close()
            End Using


5000:       Using LegalFile As New StreamReader(win.MunisLegalFile)
                ' The legal pass resets the progress bar and uses its own counters; the parcel
                ' counters keep their final values for the status display.
                I = 0   'current record count
                win.Max = win.LegalRecords        'total record count
                MLParcelsUpdated = 0
                MLParcelsNotFound = 0

                Dim ln As String
                Dim LegalParcelID As String
                Dim LegalCardNo As String
                Dim LegalCardLn As String
                Dim LegalCardDesc As String
                Dim ParcelRmkFound As Boolean

                ' Read records in Parcel Legal file
5100:           ln = LegalFile.ReadLine

                While ln IsNot Nothing
                    I += 1  'use 1 as first record number, instead of 0 for easier status reporting

                    ' Legal layout: parcel ID 1-30, card number 31-34, line number 35-39 and
                    ' description 40-89.
                    LegalParcelID = RTrim(Mid(ln, 1, 30))
                    LegalCardNo = Trim(Mid(ln, 31, 4))
                    LegalCardLn = Trim(Mid(ln, 35, 5))
                    LegalCardDesc = RTrim(Mid(ln, 40, 50))

                    CardNum = 1 'LookUpBKey starts looking at the current card to the end
                    ParcelKeyNum = 2
                    ParcelKeyValue = LegalParcelID

                    ' Add NULL characters to end of ParcelKeyValue to fill to ParcelKeyLen
                    ParcelKeyLen = Asc(Mid(KeyLen, ParcelKeyNum, 1))
                    ' The legal parcel ID is padded with nulls exactly as in the parcel pass, so
                    ' both files match card 1 by the same key 2.
                    If ParcelKeyLen > Len(ParcelKeyValue) Then
                        ParcelKeyValue = ParcelKeyValue & StrDup(ParcelKeyLen - Len(ParcelKeyValue), vbNullChar)
                    End If

5200:               ReadBRecord()
                    ' Status 4 is an expected result here, and any other non-zero status stops the
                    ' run.
                    If BStat <> 0 And Not (BStat = 4) Then
                        Err.Raise(-2147220402)
                    End If
                    If BStat = 4 Then   'Parcel not found
                        ' Legal lines for parcels that are not on file are counted and skipped,
                        ' without creating a new parcel.
                        MLParcelsNotFound += 1
                    Else
                        ' Counted as updated as soon as the parcel is found, even when the line
                        ' number selects no note and nothing is written.
                        MLParcelsUpdated += 1

                        'assume card 8 has only 1 remark
                        PPN = Mid(RecBuf(CardNum), 1, 3)
                        ' The card 8 record is found through the PPN at the start of the card 1
                        ' record just read.
                        CardNum = 8
                        ParcelKeyNum = 1
                        ParcelKeyValue = Chr(SetNbr) & PPN & Chr(1) & Chr(CardNum)
                        ReadBRecord()
                        If BStat <> 0 Then
                            Err.Raise(-2147220402)
                        End If

5300:                   ParcelRmkFound = False
                        ' Line numbers 1 to 4 pick notes 12 to 15; any other value, including a
                        ' blank that Val reads as 0, leaves ParcelRmkFound False.
                        Select Case Val(LegalCardLn)
                            Case 1
                                ParcelRmkFound = True
                                RmkLenPos = Card8Note12Pos
                                RmkLenLen = Card8Note12Len
                            Case 2
                                ParcelRmkFound = True
                                RmkLenPos = Card8Note13Pos
                                RmkLenLen = Card8Note13Len
                            Case 3
                                ParcelRmkFound = True
                                RmkLenPos = Card8Note14Pos
                                RmkLenLen = Card8Note14Len
                            Case 4
                                ParcelRmkFound = True
                                RmkLenPos = Card8Note15Pos
                                RmkLenLen = Card8Note15Len
                        End Select

5400:                   If ParcelRmkFound = True Then
                            ' The description is null-padded or cut to the note width, and a later
                            ' line with the same number overwrites the earlier note.
                            If Len(LegalCardDesc) < RmkLenLen Then
                                TMP = LegalCardDesc & StrDup(RmkLenLen - Len(LegalCardDesc), vbNullChar)
                            Else
                                TMP = Left(LegalCardDesc, RmkLenLen)
                            End If
                            Mid(RecBuf(CardNum), RmkLenPos, RmkLenLen) = TMP

                            ParcelKeyNum = 1
                            ' Writes card 8 back under key 1 made of its first six bytes.
                            ParcelKeyValue = Mid(RecBuf(CardNum), 1, 6)
                            WriteBRecord()
                        End If

                    End If

                    win.Pos = I
                    ' Phase 2 adds the legal-file counts to the status display.
                    showStats(2)
                    ln = LegalFile.ReadLine

                End While

                LegalFile.Close()

            End Using

            ' -- File conversion completed ---------------------------------------------------------------------

        Catch ie As System.Threading.ThreadAbortException
            ' Reached when Cancel aborts the thread; the message box is shown from the worker
            ' thread, and the changed completionStatus makes the form reset as a failed run.
            MessageBox.Show("Munis to Univers update processing has been stopped by user request.", "Conversion Stopped", MessageBoxButtons.OK, MessageBoxIcon.Error)
            completionStatus = "Update stopped prior to completion."

        Catch e As System.Exception
            ' -- error processing --
65000:      Select Case Err.Number - vbObjectError
                ' Codes raised with Err.Raise are turned back into their offset from
                ' vbObjectError; for example, -2147220402 gives 1102, the Btrieve message, and the
                ' type-code messages show byte 3 of the last definition read.
                Case 1102 : Msg = "Btrieve error" & Str(BStat) & " in operation" & Str(BOper) & " for card" & Str(CardNum)
                Case 1103 : Msg = "PPN item number not found in system initialization file"
                Case 1104 : Msg = "ACCOUNT_NUMBER item number not found in system initialization file"
                Case 1105 : Msg = "OWNER_NAME item number not found in system initialization file"
                Case 1106 : Msg = "LAST_UPDATE item number not found in system initialization file"
                Case 1107 : Msg = "MAP_LOT item number not found in system initialization file"
                Case 1108 : Msg = "LCI item number not found in system initialization file"
                Case 1109 : Msg = "MAX_LAND_CARD item number not found in system initialization file"
                Case 1110 : Msg = "MAX_RES_CARD item number not found in system initialization file"
                Case 1111 : Msg = "MAX_OBY_CARD item number not found in system initialization file"
                Case 1112 : Msg = "MAX_CBLD_CARD item number not found in system initialization file"
                Case 1113 : Msg = "MAX_COBY_CARD item number not found in system initialization file"
                Case 1114 : Msg = "MAX_SUB_CARD item number not found in system initialization file"
                Case 1115 : Msg = "PPN_2 item number not found in SYSTEM.INI file for card" & Str(CardNum)
                Case 1116 : Msg = "SERIES_CARD item number not found in SYSTEM.INI file for card" & Str(CardNum)
                Case 1117 : Msg = "Maximum PPN value (" & Mid(Str(MaxPPN), 2) & ") exceeded"
                Case 1118 : Msg = "Last PPN (" & LTrim(Str(LastPPN)) & ") is less than the actual highest PPN (" & LTrim(Str(EndPPN)) & ")"

                Case 1119 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Parcel ID"
                Case 1120 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for PPN_2 for card" & Str(CardNum)
                Case 1121 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LAST UPDATE"
                Case 1122 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for LCI"
                Case 1123 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX SUB CARD"
                Case 1124 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX LAND CARD"
                Case 1125 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX RBLD CARD"
                Case 1126 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX ROBY CARD"
                Case 1127 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX CBLD CARD"
                Case 1128 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for MAX COBY CARD"
                Case 1129 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SERIES_CARD for card" & Str(CardNum)
                Case 1130 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for SEQUENCE_NUMBER for card 2"
                Case 1131 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Name 1"
                Case 1132 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Name 2"
                Case 1133 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Name 3"
                Case 1134 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Address 1"
                Case 1135 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Address 2"
                Case 1136 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for City"
                Case 1137 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for State"
                Case 1138 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Zip Code"
                Case 1139 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Map Lot"
                Case 1140 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Deed Book"
                Case 1141 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Deed Page"
                Case 1142 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Deed Date"
                Case 1143 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Note 10"
                Case 1144 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Note 12"
                Case 1145 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Note 13"
                Case 1146 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Note 14"
                Case 1147 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Note 15"
                Case 1148 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Name 1 -" & Str(I)
                Case 1149 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Name 2 -" & Str(I)
                Case 1150 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Deed Date -" & Str(I)
                Case 1151 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Owner Deed Book Page -" & Str(I)
                Case 1152 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Assessment -" & Str(I)
                Case 1153 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Date -" & Str(I)
                Case 1154 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Deed Book Page -" & Str(I)
                Case 1155 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Price -" & Str(I)
                Case 1156 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Source -" & Str(I)
                Case 1157 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Type -" & Str(I)
                Case 1158 : Msg = "Unexpected data type" & Str(Asc(Mid(NDX2Buf, 3, 1))) & " for Sales Validity -" & Str(I)

                Case 1159 : Msg = "SERVER_NAME not found in system initialization file"
                ' Any other exception shows Erl, the last numeric line label passed before the
                ' failure (the numbers such as 2400 in front of the steps), with the exception
                ' text.
                Case Else : Msg = "Exception at " & Erl() & ": " & vbCrLf & e.Message
            End Select
            ' The message is shown before the log is written; completionStatus keeps the message
            ' without the timestamp for the final status display.
            MessageBox.Show(Msg, "Caught Exception", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' -- add error message to log file --
            completionStatus = Msg & Environment.NewLine & Environment.NewLine & "Munis update aborted due to unexpected exception."
            ' A tab and the current time are appended only to the logged copy of the message.
            Msg = Msg & vbTab & FormatDateTime(Now, DateFormat.GeneralDate)
            ' Log entries go to a Logs folder under the data path, in files with the base name
            ' MunisUpd, matching the completion entry written by setStatus.
            My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
            My.Application.Log.DefaultFileLogWriter.BaseFileName = "MunisUpd"
            My.Application.Log.WriteException(e, TraceEventType.Error, Msg)

        Finally
            ' Recorded before the final status so the finish time shown excludes closing the
            ' files.
            endTime = Now
            ' -- wait for display update to complete before displaying final counts --
            If userStop = False AndAlso statResults IsNot Nothing Then
                ' Waits for any running status update to finish, because showStats drops a request
                ' while the previous one is still running and the final display must not be lost.
                While statResults.IsCompleted = False
                    System.Threading.Thread.Sleep(1)
                End While
            End If
            ' Phase 3 shows all counts, the finish time and completionStatus, and writes the
            ' completion entry to the log.
            showStats(3)
            ' Called with no arguments, FileClose closes every file opened with FileOpen,
            ' including the index files 3 and 4.
            FileClose()
            ' Closes the card databases; entries left as Nothing because they were never opened
            ' are skipped.
            CLoseBFile(1)
            CLoseBFile(2)
            CLoseBFile(3)
            CLoseBFile(4)
            CLoseBFile(5)
            CLoseBFile(6)
            CLoseBFile(7)
            CLoseBFile(8)
            CLoseBFile(9)
            ' Passes True only when completionStatus still equals the success text, that is, when
            ' neither catch block replaced it.
            win.resetWindowUI(completionStatus.Equals(successMessage))
        End Try

    End Sub

    ''' <summary>
    ''' Throttles display updates: the first call starts setStatus asynchronously, and later calls
    ''' start a new one only after the previous one has finished and EndInvoke has collected it. A
    ''' request made while an update is running is dropped, but the next one shows the counters as
    ''' they are then.
    ''' </summary>
    Public Sub showStats(ByVal phase As Integer)
        If statResults Is Nothing Then
            ' -- first call: start display update --
            statResults = updateStats.BeginInvoke(phase, Nothing, Nothing)
            Exit Sub
        End If
        ' -- subsequent calls: if prev update is finished then start a new update --
        If statResults.IsCompleted = True Then
            updateStats.EndInvoke(statResults)
            statResults = updateStats.BeginInvoke(phase, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole status text on each call; each phase adds to the previous ones, so phase
    ''' 2 shows both passes and phase 3 adds the finish line and a log entry.
    ''' </summary>
    Public Sub setStatus(ByVal phase As Integer)
        win.clearStats()
        If phase > 0 Then
            win.writeStatusLine("Start: " & Format(startTime, "G"))
            win.writeStatusLine("")

            win.writeStatusLine(String.Format("Importing PARCEL.TXT file ({0:n0}) records", (win.ParcelRecords)))
            win.writeStatusLine("")
            win.writeStatusLine(String.Format("    Parcels updated: {0,9:n0} commercial", (MPComUpdated)))
            win.writeStatusLine(String.Format("                     {0,9:n0} residential", (MPResUpdated)))
            win.writeStatusLine(String.Format("    Parcels created: {0,9:n0} commercial", (MPComCreated)))
            win.writeStatusLine(String.Format("                     {0,9:n0} residential", (MPResCreated)))
            win.writeStatusLine("                     ---------")
            ' The parcel-pass total is the sum of the four created and updated counters, which
            ' equals the number of parcel lines processed.
            win.writeStatusLine(String.Format("              Total: {0,9:n0}", (MPComUpdated + MPResUpdated + MPComCreated + MPResCreated)))
            win.writeStatusLine("")
        End If
        If phase > 1 Then
            win.writeStatusLine(String.Format("Importing LEGAL.TXT file ({0:n0}) records", (win.LegalRecords)))
            win.writeStatusLine("")
            win.writeStatusLine(String.Format("    Parcels updated: {0,9:n0}", (MLParcelsUpdated)))
            win.writeStatusLine(String.Format("  Parcels not found: {0,9:n0}", (MLParcelsNotFound)))
            win.writeStatusLine("                     ---------")
            ' The legal total equals the number of legal lines read, since each line is counted as
            ' either updated or not found.
            win.writeStatusLine(String.Format("              Total: {0,9:n0}", (MLParcelsUpdated + MLParcelsNotFound)))
            win.writeStatusLine("")
        End If

        If phase > 2 Then
            win.writeStatusLine("Finish: " & Format(endTime, "G"))
            win.writeStatusLine(Environment.NewLine & completionStatus)
            My.Application.Log.DefaultFileLogWriter.CustomLocation = uv.z_data_path & "\Logs"
            My.Application.Log.DefaultFileLogWriter.BaseFileName = "MunisUpd"
            ' Each run adds one completion line with a timestamp to the MunisUpd log, whether it
            ' succeeded, stopped or failed.
            My.Application.Log.WriteEntry(completionStatus & vbTab & FormatDateTime(Now, DateFormat.GeneralDate))
        End If

    End Sub

    ''' <summary>
    ''' The file name is built from the card number: card 7 gives Str(107) = " 107", whose last two
    ''' characters "07" give U020NB07.MKD, followed by a null terminator.
    ''' </summary>
    Public Sub OpenBFile(ByVal CardNum As Integer)

        'open the variable-length database files
        BFilNam = uv.z_data_path & "U020NB" & Right(Str(100 + CardNum), 2) & ".MKD" & vbNullChar

        UniversDB(CardNum) = New Btrv
        ' Repeats the open for as long as Btrv returns status 85, with no limit or pause between
        ' tries.
        Do
            BStat = UniversDB(CardNum).Open(BFilNam)
        Loop While BStat = 85
        If BStat <> 0 Then
            ' Leaves the entry as Nothing so CLoseBFile skips this card during cleanup.
            UniversDB(CardNum) = Nothing
            Err.Raise(-2147220402)
        End If

    End Sub

    ''' <summary>
    ''' Closes one card database if it was opened; a non-zero close status raises the Btrieve
    ''' message.
    ''' </summary>
    Public Sub CLoseBFile(ByVal CardNum As Integer)

        If UniversDB(CardNum) IsNot Nothing Then
            BStat = UniversDB(CardNum).Close()
            If BStat <> 0 Then
                Err.Raise(-2147220402)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the last entry of card 1's key 1 into BKey using the operation noted below, and turns
    ''' its first three bytes into EndPPN with Routines.GetPPNbr; the key starts as three nulls
    ''' because key 1 is fixed-length.
    ''' </summary>
    Public Sub GetHighPPN()
5100:   CardNum = 1
        ParcelKeyNum = 1
        ParcelKeyValue = StrDup(3, vbNullChar)  ' Key 1 is not null terminated, so use fixed length PPN
        BOper = 63  'Get last BTRIEVE Call
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
5110:   BStat = UniversDB(CardNum).BtrvCall(BOper, DBuf(CardNum), BRecLen(CardNum), BKey, BKeyNbr)
        If BStat <> 0 Then
            Err.Raise(-2147220402)
        End If
5120:   EndPPN = Routines.GetPPNbr(Mid(BKey, 1, 3))
    End Sub

    ''' <summary>
    ''' Inserts RecBuf(CardNum) through DBuf, using the key number from ParcelKeyNum; CardNum,
    ''' ParcelKeyNum and ParcelKeyValue must be set first.
    ''' </summary>
    Public Sub CreateBRecord()
3000:   BOper = 2    'Insert Btrieve Call
        BStat = 0
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        DBuf(CardNum) = RecBuf(CardNum)   'Next Universal Appraisal Parcel record
3010:   BStat = UniversDB(CardNum).BtrvCall(BOper, DBuf(CardNum), BRecLen(CardNum), BKey, BKeyNbr)
        If BStat <> 0 Then
            Err.Raise(-2147220402)
        End If
    End Sub

    ''' <summary>
    ''' Looks up CardNum's file by ParcelKeyValue under key ParcelKeyNum, converting it to the
    ''' zero-based number BtrvCall takes. Only a zero status copies the result into RecBuf;
    ''' otherwise RecBuf keeps its old contents and the caller must check BStat.
    ''' </summary>
    Public Sub ReadBRecord()
        BOper = 105     'Get Equal BTRIEVE Call
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1

        BStat = UniversDB(CardNum).BtrvCall(BOper, DBuf(CardNum), BRecLen(CardNum), BKey, BKeyNbr)
        If BStat = 0 Then
            RecBuf(CardNum) = DBuf(CardNum)
        End If

    End Sub

    ''' <summary>
    ''' Writes RecBuf(CardNum) back through DBuf under the given key; any non-zero status raises the
    ''' Btrieve message.
    ''' </summary>
    Public Sub WriteBRecord()
        BOper = 3    'Update Btrieve Call
        BKey = ParcelKeyValue
        BKeyNbr = ParcelKeyNum - 1
        DBuf(CardNum) = RecBuf(CardNum)
500:    BStat = UniversDB(CardNum).BtrvCall(BOper, DBuf(CardNum), BRecLen(CardNum), BKey, BKeyNbr)
        If BStat <> 0 Then
            Err.Raise(-2147220402)
        End If
    End Sub

    ''' <summary>
    ''' Opens the system-parameter file as file number 1 with 4-byte records and sets SysBuf to four
    ''' characters; callers close it with FileClose(1).
    ''' </summary>
    Public Sub OpnSysPar()
        FileOpen(1, uv.SysParName, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.Shared, 4)
        SysBuf = Space(4)
    End Sub

    ''' <summary>
    ''' Reads system record R into SysBuf through PutAndGetSys.GetSys and keeps a copy in OldSysBuf
    ''' for a later PutSysRecd.
    ''' </summary>
    Public Sub GetSysRecd()
        PutAndGetSys.GetSys(R, SysBuf)
        OldSysBuf = SysBuf
    End Sub

    ''' <summary>
    ''' Repeats PutSys with the record as read, the new contents and uv.lsn until it returns a False
    ''' SavErr, with no limit on the number of tries.
    ''' </summary>
    Public Sub PutSysRecd()
        Do
            SavErr = PutAndGetSys.PutSys(R, OldSysBuf, SysBuf, uv.lsn)
        Loop While SavErr
    End Sub

End Class
