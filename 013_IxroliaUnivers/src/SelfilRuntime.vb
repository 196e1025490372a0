Imports System.IO
Friend Class SelfilRuntime
#Region " Variables "
    Private sel As Selfil    ' communicator to the main Selfil object
    ''' <summary>
    ''' One record buffer per table number 1 to 9, indexed by card type. Nothing means the card was
    ''' not found for the current record.
    ''' </summary>
    Friend DBuf(9) As String
    ''' <summary>
    ''' Card numbers taken from bytes 105-109 of the selfil record. A value of 0 means the slot is
    ''' unused.
    ''' </summary>
    Private card_type(4) As Byte
    Private b_univers_db(9) As Btrv
    Private b_univers_file(9) As String
    Private b_univers_table(9) As String
    Private b_univers_table_len(9) As Short
    Private b_univers_base_keylen(8) As Byte
    Private b_univers_base_keyitem(8) As Byte
    Private b_univers_base_keyattr(8) As Byte
    Private BStat As Short          ' Returned status from Btrieve operations
    Private BTable As String
    Private BKey As String
    Private BKeyPrev As String
    Private BKeyLen As Short
    Private BKeyNum As Short
    Private BLen As Short
    Private BOper As Short
    ''' <summary>
    ''' Series number to try next for the current base record. It restarts at 2 for each base
    ''' record.
    ''' </summary>
    Private next_series_card As Byte
    ''' <summary>
    ''' True while the current base record may still have series cards to return.
    ''' </summary>
    Private process_series_card As Boolean          '
    Private passes_selfil_criteria As Boolean       ' Tells if record passes selfil criteria
    Private b_initialized As Boolean = False        ' One-time initialization status
    Private b_opened As Boolean = False             ' Status of tables' opening
    Private b_which_key As Integer                  ' If KeyNumb<=8 used; current key (= KeyNumb)
    Private b_which_table As Integer                ' Current table
    ''' <summary>
    ''' Number of records returned so far. It is only counted when NumbFinds &gt; 0.
    ''' </summary>
    Private b_found_count As Integer                '
    Private b_series_card As Byte                   ' 1 always; if series card is series 1, 2 etc.
    Private sample_count As Integer                 ' Count if only a percentage of all records
    ' should be processed.
    Private staticIndex As Short                    ' 0 for dynamic index;
    '   if static number, then number of index
    Private staticFile As Integer = 109             ' File pointer for static index file
    Private EndOfFile As Boolean = False            ' Static EOF flag (read functions)
    Private b_low_key As String                     ' Key range of this scan; the run parameters
    Private b_high_key As String                    '   keep the values as the user gave them
#End Region
#Region " Public Properties "
    ' For exposing to clients
    Friend ReadOnly Property DB() As Btrv()
        Get
            ' Returns the array itself, so callers see and change the same handles used here.
            Return b_univers_db
        End Get
    End Property
    Friend ReadOnly Property recLength() As Short()
        Get
            Return b_univers_table_len
        End Get
    End Property
#End Region
#Region " Event Procedures "
    Public Sub New(ByVal s As Selfil)
        sel = s  ' initialize the communicator to the main Selfil object
        ' log initialization
        My.Application.Log.DefaultFileLogWriter.CustomLocation = sel.uv.z_data_path & "Logs"
        My.Application.Log.DefaultFileLogWriter.BaseFileName = "SelFil"
    End Sub
#End Region
#Region " Methods "
    '************************************************************************
    ' Subroutine: ReadDB
    ' Purpose:    Reads in and processes every record in selected table.
    '             Process terminates when any of these events occur:
    '               1) Last record is read for selected key field.
    '               2) Last key within the high key value is passed.
    '               3) Max number of records with valid data are reached.
    '************************************************************************
    Friend Function ReadDB(ByRef b_processed_count As Integer, _
    ByRef b_max_base_rcds As Integer) As Boolean

        Try
' Rejected records jump back here, so each call returns at most one accepted record, or end of
' file.
read_next_record:
            ' initialize variables for reading Univers databases
            If Not b_initialized Then
                EndOfFile = False
                ' initialize global variables using NC data associated with the
                ' currently opened file
                Process_NC_Data()
                ' Starting at 1 means the first record that passes the criteria is taken. With
                ' SampleRate = 3, the 1st, 4th, 7th ... passing records are returned.
                sample_count = 1     ' so all cards are read
                b_processed_count = 0
                b_initialized = True
            End If
            ' b_opened is cleared by Btrieve_Close, so a call after end of file reopens the tables
            ' and starts again from the first record. The NC data is not read again.
            If Not b_opened Then            ' Open databases (tables)
                EndOfFile = False
                sample_count = 1
                b_processed_count = 0
                ' Which cards are used in the analysis ?
                card_type(0) = Asc(Mid(sel.selfil_rec, 105, 1))
                card_type(1) = Asc(Mid(sel.selfil_rec, 106, 1))
                card_type(2) = Asc(Mid(sel.selfil_rec, 107, 1))
                card_type(3) = Asc(Mid(sel.selfil_rec, 108, 1))
                card_type(4) = Asc(Mid(sel.selfil_rec, 109, 1))
                ' Open the databases (for all used cards)
                ' Open databases that correspond to card_type.
                For s_index As Integer = 0 To 4
                    ' Open only if card is needed.
                    If card_type(s_index) <> 0 Then
                        ' Find db that corresponds to card
                        Dim s_index2 As Byte = card_type(s_index)
                        b_univers_db(s_index2) = New Btrv(b_univers_file(s_index2))
                        BStat = b_univers_db(s_index2).Bstat
                        If BStat <> 0 Then
                            For s_prev As Integer = 0 To s_index - 1
                                If card_type(s_prev) <> 0 Then b_univers_db(card_type(s_prev)).Close()
                            Next s_prev
                            Throw New ApplicationException( _
                               "Failed Btrieve Open of " & b_univers_table(card_type(s_index)) & _
                               ", BStat=" & CStr(BStat))
                        End If
                    End If
                Next s_index
                ' get total number of records in base card
                BLen = b_univers_table_len(1)
                BKey = Space(255)
                BKeyNum = 0
                ' Status of Btrieve operation
                BOper = 15      ' Stat
                ' Issue call to get status of databases
                BStat = b_univers_db(1).BtrvCall(BOper, DBuf(1), BLen, BKey, BKeyNum)
                ' Extract number of records from 4-byte integer
                b_max_base_rcds = Asc(Mid(DBuf(1), 7, 1))
                ' The count is little-endian in bytes 7-10. For example, bytes 16, 39, 0, 0 give
                ' 16 + 39 * 256 = 10000.
                b_max_base_rcds = b_max_base_rcds + Asc(Mid(DBuf(1), 8, 1)) * 256
                b_max_base_rcds = b_max_base_rcds + Asc(Mid(DBuf(1), 9, 1)) * 65536
                b_max_base_rcds = b_max_base_rcds + Asc(Mid(DBuf(1), 10, 1)) * 16777216
                ' force the high and low key values within range of non-displayable
                ' characters, but only if the field number is 1.
                b_low_key = sel.runparms.LowKeyVal : b_high_key = sel.runparms.HighKeyVal
                If sel.runparms.KeyNumb = 1 Then
                    ' A low key starting with Chr(0) or a high key starting with Chr(255) already
                    ' marks an open end of the range and is left unchanged.
                    If Asc(Mid(sel.runparms.LowKeyVal, 1, 1)) > 0 Then
                        Dim temp_string As String
                        temp_string = Routines.GetPPNStr(sel.runparms.LowKeyVal)
                        b_low_key = temp_string & StrDup(27, vbNullChar)
                    End If
                    If Asc(Mid(sel.runparms.HighKeyVal, 1, 1)) < 255 Then
                        Dim temp_string As String
                        temp_string = Routines.GetPPNStr(sel.runparms.HighKeyVal)
                        b_high_key = temp_string & StrDup(27, vbNullChar)
                    End If
                End If
                ' Get first record's values.
                ' ----------------------------------------------------------------
                ' base card so "which table" stays at 1
                b_which_table = 1
                ' Key numbers 1 to 8 are Btrieve keys, since b_univers_base_keylen only holds
                ' eight entries. Higher numbers select a prebuilt index file.
                If sel.runparms.KeyNumb > 8 Then
                    ' Using static index option. Only first record needed in one call
                    ' to get first record's key and record data. First call uses key 1.
                    b_which_key = 1
                    BKeyLen = b_univers_base_keylen(b_which_key)
                    ' Each static index entry is read in turn and fetched with Get Equal on key 1,
                    ' so records come back in the order of the file.
                    If staticIndexOpen(sel.runparms.KeyNumb) Then
                        staticIndex = sel.runparms.KeyNumb
                        BKey = staticIndexRead(EndOfFile)
                        BOper = 5       ' Get Equal
                    Else
                        ' static index open failed
                        staticIndex = 0
                        b_max_base_rcds = 1
                        BKey = StrDup(BKeyLen, vbNullChar)
                        BOper = 9       ' Get Greater or Equal
                    End If
                Else
                    ' Using dynamic index. First record for desired key.
                    staticIndex = 0
                    b_which_key = sel.runparms.KeyNumb
                    BKeyLen = b_univers_base_keylen(b_which_key)
                    BKey = Routines.Pad_With_Nulls(b_low_key, BKeyLen)
                    BOper = 9           ' Get Greater or Equal
                End If
                ' assign only applicable values to call parameters.
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                ' Btrieve key numbers are zero-based, and KeyNumb is one-based.
                BKeyNum = b_which_key - 1
                ' =========================================
                b_opened = True
                b_found_count = 0
                process_series_card = True
                b_series_card = 1
                next_series_card = 2
            Else
                ' Not on first record
                If process_series_card Then
                    ' A zero at byte 123 of the selfil record enables series cards. Any other
                    ' value returns each base record once only.
                    If Asc(Mid(sel.selfil_rec, 123, 1)) = 0 Then
                        Dim next_series_card_found_count As Integer = 0
                        ' Get next series card, if one exists
                        ' Check card_type for all used cards and read indicated card if
                        ' requested
                        For s_index As Integer = 1 To 4
                            ' Only card types 2 to 6 have series cards. UpdateDB writes the other
                            ' types back as series 1.
                            If card_type(s_index) > 1 And card_type(s_index) < 7 Then
                                BOper = 5       ' Get Equal
                                BTable = b_univers_table(card_type(s_index))
                                BLen = b_univers_table_len(card_type(s_index))
                                ' Key layout: Chr(1), the first 3 characters of the base record,
                                ' the series number, then the card type. For example, base "ABC",
                                ' series 2, card 3 gives Chr(1) & "ABC" & Chr(2) & Chr(3).
                                BKey = Chr(1) & Mid(DBuf(1), 1, 3) & _
                                       Chr(next_series_card) & _
                                       Chr(card_type(s_index))
                                BKeyLen = 6
                                BKeyNum = 0
                                b_which_table = card_type(s_index)
                                BStat = b_univers_db(b_which_table).BtrvCall(BOper, _
                                   DBuf(b_which_table), BLen, BKey, BKeyNum)
                                ' 4/29/99: Add update
                                If BStat = 0 Then
                                    next_series_card_found_count += 1
                                    b_series_card = next_series_card
                                End If
                                ' If series card doesn't exist then erase this card info
                                If BStat = 4 Then DBuf(b_which_table) = Nothing
                            End If
                        Next s_index  ' more tables
                        ' Cards with no further series were set to Nothing above, so any criterion
                        ' on them fails on this pass.
                        If next_series_card_found_count > 0 Then
                            next_series_card += 1
                            ' Returns the same base record again, now with the next series of its
                            ' linked cards. This jump bypasses the processed count, the
                            ' end-of-file tests and the key range test.
                            GoTo check_selfil
                        End If
                        process_series_card = False
                    Else
                        process_series_card = False
                    End If          ' if first sc card for record
                End If ' if process_series_card
                ' after the above series card logic has been processed for the current
                ' record, process the next record
                ' If not using static index file
                If staticIndex = 0 Then
                    ' Additional record for the desired key
                    BOper = 6           ' Get Next
                    ' Use same index key to get next record
                    b_which_key = If(sel.runparms.KeyNumb > 8, 1, sel.runparms.KeyNumb)
                    BKeyLen = b_univers_base_keylen(b_which_key)
                    ' LSet pads or cuts the saved key to the length of the chosen key.
                    BKey = LSet(BKeyPrev, BKeyLen)
                Else
                    ' If using static index file
                    BOper = 5           ' Get Equal
                    ' BKey is the next key read from the static index file
                    b_which_key = 1
                    BKeyLen = b_univers_base_keylen(b_which_key)
                    BKey = staticIndexRead(EndOfFile)
                End If
                ' These setting are equal irrespective of which method is used
                b_which_table = 1
                BKeyNum = b_which_key - 1
                BTable = b_univers_table(b_which_table)
                BLen = b_univers_table_len(b_which_table)
                process_series_card = True
                b_series_card = 1
                next_series_card = 2
            End If
            ' read additional key from this record if EOF=False
            If Not EndOfFile Then
                BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), _
                          BLen, BKey, BKeyNum)
                ' Get Next needs the previous key in the key buffer. This copy keeps it.
                BKeyPrev = BKey
            End If
            ' The find limit is tested only on the next call, after the next read. With NumbFinds
            ' = 5, five records are returned and the sixth call ends the scan. Btrieve status 9
            ' means no further record.
            If BStat = 9 Or _
               (sel.runparms.NumbFinds > 0 And b_found_count >= sel.runparms.NumbFinds) _
               Or (Left(BKey, BKeyLen) > Left(b_high_key, BKeyLen)) Then
                EndOfFile = True
            End If
            ' Check if end of file
            If EndOfFile Then
                ' clears all DBuf strings and frees memory
                For s_index As Integer = 0 To 9
                    DBuf(s_index) = Nothing
                Next s_index
                Btrieve_Close()
                Return EndOfFile
            End If
            ' A static index entry whose parcel is no longer in the file is skipped.
            If BStat = 4 And staticIndex <> 0 Then
                process_series_card = False
                GoTo read_next_record
            End If
            ' Counts base records read, including ones the criteria later reject. It does not
            ' count series-card passes.
            b_processed_count += 1

            ' Get record(s) from 2ndry file(s)
            ' find the first sc for the top table
            ' load info into universe table #s 2,3,4,5 (cards 2, 3, 4, and 5)
            ' as necessary.
            ' assign only applicable values to call parameters.
            For s_index As Integer = 1 To 4
                If card_type(s_index) <> 0 Then
                    BOper = 5           ' Get Equal
                    BTable = b_univers_table(card_type(s_index))
                    BLen = b_univers_table_len(card_type(s_index))
                    BKey = Chr(1) & Mid(DBuf(1), 1, 3) & _
                           Chr(1) & Chr(card_type(s_index))
                    ' BKey = 1 + PPN (string (3) - 3 bytes) + series number +
                    '        Card Type (string 1 - 1 byte)
                    ' Total 6 bytes - BKeyLen
                    BKeyLen = 6
                    BKeyNum = 0
                    b_which_table = card_type(s_index)
                    BStat = b_univers_db(b_which_table).BtrvCall(BOper, DBuf(b_which_table), _
                              BLen, BKey, BKeyNum)
                    ' if card not found, erase DBuf for that card
                    If BStat = 4 Then
                        DBuf(b_which_table) = Nothing
                    End If
                End If
            Next s_index
            ' Handles pending window messages during long scans. UI handlers can therefore run
            ' between two reads.
            System.Windows.Forms.Application.DoEvents()

            '====================================================================================
check_selfil:
            ' If there is no criteria entry at byte 136, the main record accepts every record; a chained
            ' record's criteria are checked either way.
            passes_selfil_criteria = True
            If Mid(sel.selfil_rec, 136, 1) <> vbNullChar Then Selfil_Criteria_Check(sel.selfil_rec)
            If passes_selfil_criteria Then
                ' The chain record is only checked after the main record passes. Both must
                ' pass, and an empty chain, or none in the run parameters, counts as passed.
                If sel.runparms.ChainedTable = 0 OrElse Mid(sel.selfil_chain, 136, 1) = vbNullChar Then GoTo selfil_satisfied
                Selfil_Criteria_Check(sel.selfil_chain)
                If passes_selfil_criteria Then GoTo selfil_satisfied
                ' A rejected record yields no series-card passes, so the next pass reads the
                ' next base record.
                process_series_card = False
                GoTo read_next_record
            Else
                process_series_card = False
                GoTo read_next_record
            End If
selfil_satisfied:
            ' Sampling counts only records that already passed the criteria. A rate of 0 or 1
            ' keeps every passing record.
            If sel.runparms.SampleRate > 1 Then
                sample_count -= 1
                If sample_count <> 0 Then
                    process_series_card = False
                    GoTo read_next_record
                Else
                    sample_count = sel.runparms.SampleRate
                End If
            End If
            ' Series-card passes also come through here, so each one counts toward the find limit
            ' and the sampling rate like a new record.
            If sel.runparms.NumbFinds > 0 Then b_found_count += 1

        Catch ex As Exception
            ' Log exception
            My.Application.Log.WriteException(ex, _
                TraceEventType.Critical, "SelfilRuntime.ReadDB()")
            Throw
        End Try
        ' False means an accepted record is in DBuf. True means the scan has ended and the buffers
        ' are cleared.
        Return EndOfFile
    End Function
    '************************************************************************
    ' Subroutine: UpdateDB
    ' Purpose:    Updates the selected table (base card) and the used cards
    '             with the values in DBuf.
    ' Outputs:    Writes output record(s) to the selected table.
    '             Status of update (TRUE if successful)
    '************************************************************************
    Friend Function UpdateDB() As Boolean
        UpdateDB = True
        Dim s_index As Integer
        Try
            ' Check if database has been opened yet. Shouldn't update until after at
            ' least one call to ReadDB. i.e. b_opened must be TRUE.
            If Not b_opened Then
                UpdateDB = False
                Exit Function
            End If
            BOper = 3           ' Update
            ' Base card so "which table" stays at 1
            b_which_table = 1
            b_which_key = If(sel.runparms.KeyNumb > 8, 1, sel.runparms.KeyNumb)
            BTable = b_univers_table(b_which_table)
            BLen = b_univers_table_len(b_which_table)
            BKeyLen = b_univers_base_keylen(b_which_key)
            ' Btrieve Update acts on the record at the current position set by the last read. The
            ' key buffer only needs to have the key's length.
            BKey = StrDup(BKeyLen, vbNullChar)
            BKeyNum = b_which_key - 1
            ' Issue Btrieve update call for the base card
            BStat = b_univers_db(1).BtrvCall(BOper, DBuf(1), BLen, _
                      BKey, BKeyNum)
            If BStat <> 0 Then UpdateDB = False
            For s_index = 1 To 4
                ' Only update cards specified in the selfil record
                If card_type(s_index) <> 0 Then
                    BOper = 3           ' Update
                    BTable = b_univers_table(card_type(s_index))
                    BLen = b_univers_table_len(card_type(s_index))
                    ' Types above 6 never have series cards, so series 1 is written. Other types
                    ' use the series currently held in DBuf.
                    If card_type(s_index) > 6 Then
                        BKey = Chr(1) & Mid(DBuf(1), 1, 3) & _
                               Chr(1) & Chr(card_type(s_index))
                    Else
                        BKey = Chr(1) & Mid(DBuf(1), 1, 3) & _
                               Chr(b_series_card) & Chr(card_type(s_index))
                    End If
                    BKeyLen = 6             ' 1 + PPN(3) + series(1) + CardNumber(1)
                    BKeyNum = 0
                    b_which_table = card_type(s_index)
                    BStat = b_univers_db(b_which_table).BtrvCall _
                            (BOper, DBuf(b_which_table), BLen, BKey, BKeyNum)
                    ' The returned status becomes False if any linked card fails to update, but
                    ' the loop still tries every card.
                    If BStat <> 0 Then UpdateDB = False
                End If
            Next s_index
        Catch ex As Exception
            ' Log exception
            My.Application.Log.WriteException(ex, _
                TraceEventType.Critical, "SelfilRuntime.UpdateDB()")
            Throw
        End Try
    End Function

    '************************************************************************
    ' Function:   staticIndexOpen
    ' Purpose:    Locates and opens a static (prebuilt) index file
    ' Inputs:     Key number to open
    '             Path to current data files for the current table
    ' Outputs:    staticFile opened
    '             TRUE if successful, FALSE if the file was not found
    ' Routines
    '   calling:  ReadDB
    '   called:   none
    '************************************************************************
    Private Function staticIndexOpen(ByVal idx As Short) As Boolean
        ' For example, KeyNumb 12 opens the file "U155N012" in the data path.
        Dim s As String = sel.uv.z_data_path + "U155N" + Format(idx, "000")
        Try
            If File.Exists(s) Then
                ' StaticIndex file must be in the data path
                FileClose(staticFile)
                FileOpen(staticFile, s, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Else
                My.Application.Log.WriteEntry("SelfilRuntime.staticIndexOpen(" + Left(s, 3) + ") index file was not found", TraceEventType.Information)
                Return (False) ' index file was not found
            End If
        Catch ex As Exception
            ' Log exception
            My.Application.Log.WriteException(ex, _
                TraceEventType.Critical, "SelfilRuntime.staticIndexOpen(" + Left(s, 3) + ")")
            Throw
        End Try
        ' OK: index file was opened successfully
        Return (True)
    End Function

    '************************************************************************
    ' Function:   staticIndexRead
    ' Purpose:    Reads next key from previous opened static (prebuilt) index file
    ' Inputs:     nothing
    ' Outputs:    Next key in index
    '             ref FlagEOF
    ' Routines
    '   calling:  ReadDB
    '   called:   none
    '************************************************************************
    Private Function staticIndexRead(ByRef FlagEOF As Boolean) As String
        FlagEOF = False
        Try
            If EOF(staticFile) = False Then
                ' Each index entry is 4 bytes long, and only the first 3 are used as the key.
                Dim s As String = StrDup(4, vbNullChar)
                FileGet(staticFile, s)
                Return (Left(s, 3))
            Else
                FlagEOF = True
                FileClose(staticFile)       ' close at EOF
                ' Three nulls are returned together with FlagEOF, so ReadDB does not fetch a
                ' record with this key.
                Return (StrDup(3, vbNullChar))
            End If
        Catch ex As Exception
            ' Log exception
            My.Application.Log.WriteException(ex, _
                TraceEventType.Critical, "SelfilRuntime.staticIndexRead()")
            Throw
        End Try
    End Function

#Region " Private methods migrated from Selfil.frm (v7.6.48) "
    '************************************************************************
    ' Subroutine: Selfil_Criteria_Check
    ' Purpose:    Checks to see if the current record passes the selfil
    '             criteria statement.
    ' Inputs:     temp_selfil_line      ' the selfil record (normal or chain)
    ' Outputs:    passes_selfil_criteria=TRUE or FALSE
    ' Routines
    '   calling:  ReadDB
    ' Created:    3/26/98
    ' Modified:   (7.6.8) 12/13/06
    '                 Added second criterium evaluated by "U" operator
    '************************************************************************
    Private Sub Selfil_Criteria_Check(ByVal temp_selfil_line As String)

        Dim i_index As Integer, i As Integer, temp_part As String, temp_string As String
        Dim temp_double As Double, temp_double2 As Double, temp_single As Single
        Dim temp_single2 As Single, temp_int As Short, temp_int2 As Short
        Dim temp_byte As Byte, temp_byte2 As Byte, cmp_string As String
        Dim cmp_string2 As String, temp_compare As String, temp_string_table(14) As String
        Dim temp_part_passed(14) As String
        ' ====================================================================
        ' 11/7/95: New to be able to replace string of 10 or > chars with
        '               passes when any on of these char strings =.
        '       i.e. Com=999(222,333,444,555,666,777,888,999) now begs sting of
        '       3 char fields, comma delimitted.
        Dim temp_delimiter_count As Integer
        Dim temp_compare_equal As Boolean, temp_compare_greater_than As Boolean
        Dim temp_delimiter_count_passed As Integer
        Dim temp_to_and_or_or As Byte
        Dim temp_to_and_or_or_passed As Byte

        Dim temp_boolean_to_and_or_or As Boolean = False
        Dim temp_boolean_to_and_or_or2 As Boolean = False
        ' ====================================================================
        Try
            For i_index = 0 To 4
                ' Each of up to five 33-byte entries holds the card number at byte 1, the field
                ' number at byte 2, the operator at byte 3, flags at byte 4, and null-terminated
                ' values in bytes 5-33.
                temp_part = Mid(temp_selfil_line, 136 + (i_index * 33), 33)
                ' Mid positions 136, 169, ... start an entry.
                If Mid(temp_part, 1, 1) = vbNullChar Or temp_part = Nothing Then Exit For
                ' fail if the card used by the criteria was not read
                If DBuf(Asc(Mid(temp_part, 1, 1))) = Nothing Then
                    passes_selfil_criteria = False
                    Exit For
                End If
                ' Get logic and and_or information from 4th byte of selfil record
                ' e.g. N.AH.Y with CHAIN layout should read as:
                '          If N=1 or Y=2 not found, selfil record is rejected
                '          If N=* or Y=* not found OR (AH=100 and Id=3 found), selfil is satisfied.
                ' 3/3/99: Get result for and_or in this step, pass or fail in
                '            and in the next step.
                ' ----------------------------------------------------------------
                temp_to_and_or_or = (Asc(Mid(temp_part, 4, 1)) And 8) \ 8
                temp_to_and_or_or_passed = Asc(Mid(temp_part, 4, 1)) And 7
                ' Entries whose low bits equal 2 form an OR group that closes with the next entry
                ' without that flag. Once a member passes, every later entry is skipped up to and
                ' including that closing entry. A failing member only rejects the record if it is
                ' the closing one.
                If temp_boolean_to_and_or_or Then
                    temp_boolean_to_and_or_or = temp_to_and_or_or_passed = 2
                    ' The skip keeps passes_selfil_criteria True from the member that passed, so
                    ' the group counts as passed.
                    If temp_boolean_to_and_or_or2 Then Continue For
                End If
                temp_boolean_to_and_or_or2 = False
                temp_boolean_to_and_or_or = temp_to_and_or_or_passed = 2
                ' ----------------------------------------------------------------
                temp_string = Mid(temp_part, 5, InStr(Mid(temp_part, 5, 29) & Chr(0), Chr(0), _
                                         CompareMethod.Binary) - 1)
                ' The criteria may hold several values separated by a comma; each
                ' value is compared in turn.
                Selfil_Criteria_Break_Out(temp_string, temp_delimiter_count, temp_string_table, _
                          temp_part_passed)
                For i = 0 To temp_delimiter_count
                    ' Reset before each value, because Selfil_Criteria_Compare_Results can only
                    ' clear it.
                    passes_selfil_criteria = True
                    temp_compare_greater_than = False
                    cmp_string2 = temp_string_table(i)
                    ' The nf_ tables are zero-based by card and field, and the entry bytes are
                    ' one-based.
                    Select Case sel.nf_type(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1)

                        Case 1  ' string/alpha type fields
                            cmp_string = cmp_string2
                            temp_compare = Mid(DBuf(Asc(Mid(temp_part, 1, 1))),
                                               sel.nf_pos(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1),
                                               sel.nf_size(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1))
                            ' Could have leftover garbage from other selfil chars in
                            ' character block. Trim records that end in this way.
                            temp_compare = Mid(temp_compare, 1, InStr(temp_compare & Chr(0), _
                                          Chr(0), CompareMethod.Binary) - 1)
                            If temp_compare = cmp_string Then
                                temp_compare_equal = True
                            Else
                                temp_compare_equal = False
                                If temp_compare > cmp_string Then
                                    temp_compare_greater_than = True
                                Else
                                    temp_compare_greater_than = False
                                End If
                            End If
                            ' 11/7/95: Change to Sub in Selfil.bas.
                            Selfil_Criteria_Compare_Results(temp_part, temp_compare_equal, temp_compare_greater_than)

                        Case 2  ' integer type fields
                            ' A value that is not numeric throws here. The exception is wrapped
                            ' and rethrown as an ApplicationException.
                            temp_int2 = CType(cmp_string2, Short)
                            ' Integers are fast and easy to compare
                            cmp_string2 = Mid(DBuf(Asc(Mid(temp_part, 1, 1))),
                                             sel.nf_pos(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1),
                                             sel.nf_size(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1))
                            temp_int = Routines.Convert_String_to_Integer(cmp_string2)
                            If temp_int = temp_int2 Then
                                temp_compare_equal = True
                            Else
                                temp_compare_equal = False
                                If temp_int > temp_int2 Then
                                    temp_compare_greater_than = True
                                Else
                                    temp_compare_greater_than = False
                                End If
                            End If
                            ' 11/7/95: Change to Sub in Selfil.bas.
                            Selfil_Criteria_Compare_Results(temp_part, temp_compare_equal, temp_compare_greater_than)

                        Case 3  ' single type fields
                            temp_single2 = CType(cmp_string2, Single)
                            ' Convert a string to single numeric
                            cmp_string2 = Mid(DBuf(Asc(Mid(temp_part, 1, 1))),
                                             sel.nf_pos(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1),
                                             sel.nf_size(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1))
                            temp_single = Routines.Convert_String_to_Single(cmp_string2)
                            If temp_single = temp_single2 Then
                                temp_compare_equal = True
                            Else
                                temp_compare_equal = False
                                If temp_single > temp_single2 Then
                                    temp_compare_greater_than = True
                                Else
                                    temp_compare_greater_than = False
                                End If
                            End If
                            ' 11/7/95: Change to Sub in Selfil.bas.
                            Selfil_Criteria_Compare_Results(temp_part, temp_compare_equal, temp_compare_greater_than)

                        Case 4  ' double type fields
                            temp_double2 = CType(cmp_string2, Double)
                            ' Convert a string to a double
                            cmp_string2 = Mid(DBuf(Asc(Mid(temp_part, 1, 1))),
                                             sel.nf_pos(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1),
                                             sel.nf_size(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1))
                            temp_double = Routines.Convert_String_to_Double(cmp_string2)
                            If temp_double = temp_double2 Then
                                temp_compare_equal = True
                            Else
                                temp_compare_equal = False
                                If temp_double > temp_double2 Then
                                    temp_compare_greater_than = True
                                Else
                                    temp_compare_greater_than = False
                                End If
                            End If
                            ' 11/7/95: Change to Sub in Selfil.bas.
                            Selfil_Criteria_Compare_Results(temp_part, temp_compare_equal, temp_compare_greater_than)

                        Case 5, 7  ' byte type fields
                            temp_byte2 = CType(cmp_string2, Byte)
                            ' Compares a true byte.
                            cmp_string2 = Mid(DBuf(Asc(Mid(temp_part, 1, 1))),
                                             sel.nf_pos(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1),
                                             sel.nf_size(Asc(Mid(temp_part, 1, 1)) - 1, Asc(Mid(temp_part, 2, 1)) - 1))
                            ' Compares the character code of the field's first character with the
                            ' value read as a number. For example, "65" matches a field starting
                            ' with "A".
                            temp_byte = Asc(cmp_string2)
                            ' The compare char in the selfil record is a straight
                            ' comparison to the string.
                            If temp_byte = temp_byte2 Then
                                temp_compare_equal = True
                            Else
                                temp_compare_equal = False
                                If temp_byte > temp_byte2 Then
                                    temp_compare_greater_than = True
                                Else
                                    temp_compare_greater_than = False
                                End If
                            End If
                            ' 11/7/95: Change to Sub in Selfil.bas.
                            Selfil_Criteria_Compare_Results(temp_part, temp_compare_equal, temp_compare_greater_than)

                        ' These types make no comparison, so their entries always pass.
                        Case 0  ' string type fields (not searchable)
                        Case 8  ' integer type fields, unassignable
                        Case 6  ' double type fields unassignable
                        ' An unknown type rejects the record immediately, bypassing the OR group
                        ' handling.
                        Case Else  ' unknown variable type
                            passes_selfil_criteria = False
                            Exit Sub
                    End Select
                    ' Mark in an array if compare criteria is satisfied.
                    If passes_selfil_criteria Then
                        temp_part_passed(i) = "y"
                    Else
                        temp_part_passed(i) = "n"
                    End If
                Next i
                '-----------------------------------------------------------------
                temp_delimiter_count_passed = 0
                For i = 0 To temp_delimiter_count
                    If temp_part_passed(i) = "y" Then temp_delimiter_count_passed += 1
                Next i
                If temp_to_and_or_or = 0 Then        ' "or" condition
                    If temp_delimiter_count_passed > 0 Then
                        passes_selfil_criteria = True
                    Else
                        passes_selfil_criteria = False
                    End If
                End If
                If temp_to_and_or_or = 1 Then        ' "and" condition
                    If (temp_delimiter_count_passed > temp_delimiter_count) Then
                        passes_selfil_criteria = True
                    Else
                        passes_selfil_criteria = False
                    End If
                End If
                If Not passes_selfil_criteria Then
                    If temp_to_and_or_or_passed = 2 Then
                        ' Keep running e.g. "N.AH.Y" in chain layout, record is rejected
                        ' and N=* found (so far).
                    Else
                        ' Outside an OR group, one failing entry rejects the record and stops the
                        ' checks.
                        Exit For    ' e.g. "Y" in chain is rejected, reject record
                    End If
                Else
                    ' Marks the group as satisfied so its remaining members are skipped.
                    If temp_to_and_or_or_passed = 2 Then _
                            temp_boolean_to_and_or_or2 = True
                End If
            Next i_index
        Catch ex As Exception
            Throw New ApplicationException("Selfil_Criteria_Check failed: " & ex.ToString)
        End Try
    End Sub

    '************************************************************************
    ' Subroutine: Selfil_Criteria_Break_Out
    ' Purpose:    Breaks up the whole_string (input) into temp_string_table.
    ' Inputs:     Temp_string_table()   ' stores individual substrings
    '             Whole_string          ' string to be broken out
    ' Outputs:    Delimiter_count       ' 0 if no delimiters, 1 if one delimiter, etc.
    ' Routines
    '   calling:  Selfil_Criteria_Check
    '   called:   none
    ' Created:    11/7/95 as addition to original routine.
    ' Modified:   3/26/98
    '************************************************************************
    Private Sub Selfil_Criteria_Break_Out(ByRef whole_string As String, ByRef _
        delimiter_count As Integer, ByRef _
        temp_string_table() As String, ByRef temp_string_table_passed() As String)

        ' ====================================================================
        Dim i_index As Integer
        Dim i As Integer
        Dim j As Integer = 1
        Try
            delimiter_count = 0
            ' There are only 15 value slots, so a 16th comma-separated value overflows the table
            ' and fails the check.
            For i_index = 0 To 14
                temp_string_table(i_index) = Nothing
                temp_string_table_passed(i_index) = Nothing
            Next i_index
            For i = 1 To Len(whole_string)
                ' Double quotes are dropped wherever they appear.
                If Mid(whole_string, i, 1) <> Chr(34) Then
                    ' For example, "222,333,444" gives the values "222", "333" and "444", with
                    ' delimiter_count = 2.
                    If Mid(whole_string, i, 1) = "," Then
                        delimiter_count = delimiter_count + 1
                        j = 1
                    Else
                        If j = 1 Then
                            temp_string_table(delimiter_count) = Mid(whole_string, i, 1)
                        Else
                            temp_string_table(delimiter_count) = _
                                temp_string_table(delimiter_count) & _
                                Mid(whole_string, i, 1)
                        End If
                        j = j + 1
                    End If
                End If
            Next i
        Catch ex As Exception
            Throw New ApplicationException("Selfil_Criteria_Break_Out failed: " & ex.ToString)
        End Try
    End Sub

    '************************************************************************
    ' Subroutine: Selfil_Criteria_Compare_Results
    ' Purpose:    Applies the comparison operator of the criteria to the
    '             result of a comparison.
    ' Inputs:     current_search_info   ' temp_part
    '             equal_condition       ' true or false
    '             greater_than_condition     ' true or false
    ' Outputs:    Status returned in passes_selfil_criteria (global)
    ' Routines
    '   calling:  Selfil_Criteria_Check
    '   called:   none
    ' Created:    11/7/95 as addition to original routine.
    ' Modified:   3/26/98
    '************************************************************************
    Private Sub Selfil_Criteria_Compare_Results(ByRef current_search_info As String, _
    ByRef equal_condition As Boolean, ByRef greater_than_condition As Boolean)

        ' This routine only clears passes_selfil_criteria. Any operator code other than 1 to 6
        ' rejects the record.
        Select Case Asc(Mid(current_search_info, 3, 1))
            Case 1  ' equal to
                If Not equal_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case 2  ' not equal to
                If equal_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case 3  ' greater than
                If Not greater_than_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case 4  ' less than
                If equal_condition Or greater_than_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case 5  ' greater than or equal to
                If Not equal_condition And Not greater_than_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case 6  ' less than or equal to
                If greater_than_condition Then
                    passes_selfil_criteria = False
                    Exit Sub
                End If
            Case Else
                passes_selfil_criteria = False
        End Select
    End Sub
#End Region

    '************************************************************************
    ' Subroutine: Btrieve_Close
    ' Purpose:    Closes all Btrieve connections.
    ' Inputs:     b_opened = TRUE when DBs are open; FALSE when closed.
    '             card_type(i): card types for all used cards.
    '             b_univers_db(card_type(i))          ' Needed to close db properly
    ' Outputs:    All connections (file handles) closed for Btrieve files.
    '************************************************************************
    Friend Sub Btrieve_Close()
        Dim a_index As Integer
        If b_opened Then
            ' Make sure that all database handles are gone.
            For a_index = 0 To 4
                ' close only if card was opened earlier
                If card_type(a_index) <> 0 Then
                    BStat = b_univers_db(card_type(a_index)).Close()
                End If
            Next a_index
            ' Clearing the flag makes the next ReadDB reopen the tables. It also makes UpdateDB
            ' return False until then.
            If staticIndex <> 0 Then FileClose(staticFile)
            b_opened = False
        End If
    End Sub

#Region " DnaStrip extracts "
    '************************************************************************
    ' Subroutine: Process_NC_Data
    ' Purpose:    Opens the NC file to extract table lengths and table names
    '             as well as the standard univers info associated with each database.
    ' Inputs:     Nothing
    ' Outputs:    Data read-in from NC file.  Following information obtained:
    '                 b_univers_table_len(i)      = lengths of each card
    '                 b_univers_table(i)          = Table names
    '                 b_univers_file(i)           = Table file names
    '                 b_univers_base_keylen()     = Key lengths of each base key
    '                 b_univers_base_keyitem()    = Key number associated with each
    '                                                   base key
    '                 b_univers_base_keyattr()    = Key attributes of each base key
    ' Routines
    '   calling:  ReadDB in SelfilRuntime.vb
    '   called:   none
    '************************************************************************
    Private Sub Process_NC_Data()
        Dim i As Integer
        Dim temp_string As String
        Dim byte_read As Byte
        Try
            ' File number 9 is reused, so it must be free when this routine runs.
            FileOpen(9, sel.uv.nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            temp_string = Space(16)
            ' Reading into a preset string takes as many bytes as the string's length. This skips
            ' a 16-byte header.
            FileGet(9, temp_string, -1, False)     '       sCOUNT = 1 DEFAULT
            For i = 1 To 8 '13 to 15
                FileGet(9, b_univers_base_keyitem(i))   '  sCITEM = 1 TO 8  DEFAULT
            Next i
            For i = 1 To 8 '21 TO 23
                FileGet(9, b_univers_base_keylen(i))    '  sCLEN = 1 TO 8  DEFAULT
            Next i
            For i = 1 To 8 '29 TO 31
                FileGet(9, b_univers_base_keyattr(i))   '  sCATTR = 1 TO 8  DEFAULT
            Next i
            FileGet(9, byte_read)        ' &37&Skip Next Line Byte( Not Needed ) @(37).b
            temp_string = Space(7)
            FileGet(9, temp_string, -1, False)      '
            For i = 1 To 9
                ' Each of the 9 table entries is a 2-byte length, 10 skipped bytes and a
                ' 4-character table name.
                FileGet(9, b_univers_table_len(i))    ' Univers's memory allocated
                temp_string = Space(10)
                FileGet(9, temp_string, -1, False)   ' Table Lengths in every N1008U-
                b_univers_table(i) = Space(4)
                FileGet(9, b_univers_table(i), -1, False)  ' File after 3 bytes start for each
                ' For example, table 3 maps to "U020NB03.MKD" in the data path.
                b_univers_file(i) = sel.uv.z_data_path & "U020NB" & i.ToString("00") & ".MKD"
            Next i
            FileClose(9)
        Catch ex As Exception
            FileClose(9)
            ' Log exception
            My.Application.Log.WriteException(ex, _
                TraceEventType.Critical, "SelfilRuntime Process_NC_Data()")
            Throw
        End Try
    End Sub
#End Region
#End Region
End Class
