''' <summary>
''' Builds a recap report from records read through rtn. Each record's cards are decoded field by
''' field using format tables loaded from binary files when the form loads. Land and building codes
''' with their values are then written as fixed-width lines to UVRECAP.00 in the current directory.
''' The Start button's second click runs a fixed pipeline: read and export every record, merge
''' adjacent duplicate lines into the in-memory data_collection, bubble-sort by code and then by
''' owner within each code, and save the result as the first free UVRECAP.Snn. The view buttons page
''' the sorted lines through a print preview, either as a detail report with one code group per page
''' and subtotals, or as a summary of per-code totals with land and building grand totals. Progress,
''' cancellation and page position live in form fields shared by these handlers, and the long loops
''' call Application.DoEvents so the Quit button can set processed_quit and stop them.
''' </summary>
Public Class Panel
    Inherits System.Windows.Forms.Form

#Region "Public Variables"
    ''' <summary>
    ''' The Routines instance passed in by the caller; it supplies the file paths, user name and
    ''' version, the record read and the DBuf card buffers that Export_Data slices by position and
    ''' size.
    ''' </summary>
    Friend rtn As Routines
#End Region

    Private WindowMinimized As Boolean = False

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Keeps the shared Routines instance and menu, and takes the current directory as MyPath,
    ''' where every UVRECAP file is created and read. The flags reset here make the first Start
    ''' click open the selection dialog rather than run the recap.
    ''' </summary>
    Public Sub New(ByVal uv As Routines, ByVal menu As MainMenu)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        rtn = uv
        Me.UniversMenu = menu
        Me.MyPath = CurDir()

        data_path = rtn.z_data_path
        processed_quit = False
        cancel_request = False
        loaded_data_collection = False
        processed_search = False
        Label3.Text = rtn.z_user_name

        'Add any initialization after the InitializeComponent() call

    End Sub
    Friend WithEvents UniversMenu As MainMenu

#End Region

    Private Abort As Integer
    Private ErStat As Integer
    Private ErMsg As String
    Private EOFile As Integer
    Private Eoc As Integer
    Private temp_selfil_line As String
    Private temp_chain_selfil_line As String
    ''' <summary>
    ''' Record count reported by the read; it labels the form and sets the progress bar maximum
    ''' during export.
    ''' </summary>
    Private b_max_base_rcds As Integer
    Private b_processed_count As Integer

    Private record_not_found As Boolean
    Private user_abort As Boolean
    Private sr As System.IO.StreamReader
    Private sw As System.IO.StreamWriter

    ''' <summary>
    ''' The factor tables are indexed as (card, factor slot), card 0-8 and slot 0-255.
    ''' Process_Factor_Names fills them from 33-byte records, and Export_Data reads slot z - 1 for
    ''' factor z of card which_card - 1.
    ''' </summary>
    Private nf_size(8, 255) As Byte  '/* F.T.-Size*/
    Private nf_pos(8, 255) As Short  '/* F.T.-Position*/
    Private nf_level_seg(8, 255) As Short  '/* F.T-Level Seg*/
    Private nf_cat_levels(8, 255) As Byte '/* F.T.-Category Number*/
    Private nf_type(8, 255) As Byte  '/* F.T.-Format type*/
    Private nf_name(8, 255) As String  '/* F.T.-Name*/
    Private nf_format(8, 255) As Byte  '/* F.T.-Pick list column nr*/
    Private nr_pathfile As String  '/* Format-file pathname*/
    ''' <summary>
    ''' Display patterns are numbered from 1 in file order and picked by nf_format; slot 0 is never
    ''' loaded.
    ''' </summary>
    Private nr_format(255) As String  '/* Format*/

    Private display_program_name As String = "Recap"

    ''' <summary>
    ''' One entry per card (0-8), read by Load_Table; nc_max_card_factors bounds the factor loop in
    ''' Export_Data.
    ''' </summary>
    Private nc_card_name(8) As String
    Private nc_max_card_factors(8) As Byte

    ''' <summary>
    ''' Level values and names indexed as (segment, row), each 0-98; Process_Level_Names fills them,
    ''' and the report pages look up category names here for land codes.
    ''' </summary>
    Private nl_value(98, 98) As Short    '/* L-F.T.-Levels*/
    Private nl_name(98, 98) As String  '/* L-F.T.-Level Names*/

    Private bypass_buffer As String

    Friend MyPath As String

    Private data_path As String
    Private printFont As Font

    Private using_card(10) As Boolean
    Private print_ud_file_id_2 As String
    Private print_ud_pathfile_2 As String
    Private print_srt_file_id_2 As String
    Private print_srt_pathfile_2 As String
    Private doing_multi_pages_2 As Boolean
    Private print_page_count_2 As Integer = 1
    Private brk_line_count As Integer
    Private return_value As String
    Private pressed_enter_in_nr_box As Boolean
    Private pressed_enter_in_description_box As Boolean
    Private doing_preview As Boolean
    ''' <summary>
    ''' Page number drawn in the footer; what_page_am_i_on advances with it and is the value
    ''' compared with the dialog's page range.
    ''' </summary>
    Private print_page_count As Integer
    Private line As String
    Private set_landscape As Boolean
    Private what_page_am_i_on = 1
    Private do_i_print_this_page As Boolean = True
    Private univers_user_name As String
    Private which_to_print As String

    Private u011_pathfile As String
    Private u011_file_id As String
    ''' <summary>
    ''' Key number passed to every read; Btrieve_Defaults sets it to 2.
    ''' </summary>
    Private u011_key_nr As Short
    ''' <summary>
    ''' Key value for the read: 30 NUL characters for the first read, then characters 4-33 of card 1
    ''' when walking a record's further series cards.
    ''' </summary>
    Private u011_low_value As String
    Private u011_high_value As String
    Private u011_find_nr As Short
    Private u011_sample_rate As Short
    Private u011_current_selfil As Short
    Private u011_chain_selfil As Short
    Private u011_sales_ratio_report As Short
    ''' <summary>
    ''' Operation code for the read: 12 for the first record, 6 for each following record, 5 for
    ''' each further series card of the same record.
    ''' </summary>
    Private op_code As Short
    ''' <summary>
    ''' Set by the read when another series card exists; Process_Get keeps exporting while it stays
    ''' True.
    ''' </summary>
    Private b_series_card_present As Boolean

    Private listbox_index As Integer
    Private which_card As Short

    ''' <summary>
    ''' Set when a read reports end of file or an abort; it ends the record loop in the Start
    ''' handler.
    ''' </summary>
    Private univers_eof As Boolean
    ''' <summary>
    ''' True while sw is the writer on UVRECAP.00; Export_Recap opens it once per run and the Quit
    ''' handler closes it.
    ''' </summary>
    Private export_recap_opened As Boolean
    ''' <summary>
    ''' Decoded text of the current record, indexed as (card, factor) with factors counted from 1.
    ''' Export_Data fills it, Export_Recap reads fixed slots, and Process_Get clears it afterwards.
    ''' </summary>
    Private export_raw_data(9, 300) As String
    ''' <summary>
    ''' Fields of the next output line, set by Export_Recap and written by Export_Write.
    ''' </summary>
    Private export_type As String
    Private export_code As String
    Private export_account As String
    Private export_map_block_lot As String
    Private export_owner As String
    Private export_qty As String
    Private export_value As String
    ''' <summary>
    ''' Makes Export_Recap size the progress bar only on its first call of a run.
    ''' </summary>
    Private progress_bar_max_set As Boolean

    ''' <summary>
    ''' Shared counter that spaces DoEvents calls to about one in ten iterations in both the record
    ''' loop and the merge loop.
    ''' </summary>
    Private doevent_loop As Integer

    Private data_collection_opened As Boolean
    Private data_sub As Integer

    ''' <summary>
    ''' Index of the last line in data_collection, or -1 when UVRECAP.00 was empty.
    ''' </summary>
    Friend data_max As Integer
    Friend loaded_data_collection As Boolean
    Private processed_search As Boolean
    ''' <summary>
    ''' Recap lines in memory, up to 1,000,001. The slot after data_max is set to Nothing, and the
    ''' sorts and the output stop when they reach it.
    ''' </summary>
    Friend data_collection(1000000) As String
    Private total_read As Integer
    Private total_write As Integer
    Private break_count As Integer = 200

    Private made_a_switch As Boolean

    Private processed_quit As Boolean

    ''' <summary>
    ''' Code of the group being totalled by the report pages, with its running count, quantity and
    ''' value.
    ''' </summary>
    Private current_code As String
    Private tot_current_qty As Single
    Private tot_current_value As Integer
    Private tot_current_count As Integer
    ''' <summary>
    ''' One entry per code group, built by Print_Detail or by the first pass of Print_Summary; an
    ''' empty code marks the end of the list for the summary pages.
    ''' </summary>
    Private code_total_code(1000) As String
    Private code_total_count(1000) As Integer
    Private code_total_cat(1000) As String
    Private code_total_qty(1000) As Single
    Private code_total_value(1000) As Integer
    Private code_total_sub As Integer
    Private did_summary_detail_once As Boolean

    ''' <summary>
    ''' Index 0 totals the ALND groups and index 1 all other groups, for the summary's closing
    ''' lines.
    ''' </summary>
    Private grand_total_count(1) As Integer
    Private grand_total_qty(1) As Single
    Private grand_total_value(1) As Integer

    ''' <summary>
    ''' Cleared when a report ends. The first page of a real print run sets it and resets the
    ''' counters that the preview pass left advanced.
    ''' </summary>
    Private did_reset_once As Boolean
    Private no_more_series_cards As Boolean
    Private current_series_card As Integer
    ''' <summary>
    ''' When False, the unsorted UVRECAP.00 is deleted once its lines are in memory.
    ''' </summary>
    Private save_unsorted_recap As Boolean = False
    ''' <summary>
    ''' Tells Process_Output_Sorted_File whether sw is already open on a sorted file, which lets it
    ''' skip the file search.
    ''' </summary>
    Private sorted_recap_opened As Boolean
    ''' <summary>
    ''' Set when the user cancels at the 100-file prompt; the Start handler then aborts the run.
    ''' </summary>
    Private cancel_request As Boolean
    ''' <summary>
    ''' Taken when the sorted file is written; stored as its first line and printed in every report
    ''' header.
    ''' </summary>
    Friend File_DateString As String
    Friend File_TimeString As String

    ''' <summary>
    ''' Form load reads all lookup tables before any record is decoded, then sets the read key and
    ''' the card order.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_Table()
        Btrieve_Defaults()
    End Sub

    ''' <summary>
    ''' Reads the card table: a 48-byte header, then nine 16-byte records. Each record holds 9
    ''' skipped bytes, a one-byte factor count, 2 skipped bytes and a 4-character card name. In
    ''' Binary mode FileGet reads as many characters as the preset string holds, so each Space(n)
    ''' sets the field width.
    ''' </summary>
    Private Sub Load_Table()
        Dim x As Integer

        Try
            FileOpen(1, rtn.nc_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            bypass_buffer = Space(48)
            FileGet(1, bypass_buffer, , False)
            x = 0
            Do
                bypass_buffer = Space(9) 'read in 9 bytes and trash them
                FileGet(1, bypass_buffer, , False)
                FileGet(1, nc_max_card_factors(x))
                bypass_buffer = Space(2) 'read in 2 bytes and trash them
                FileGet(1, bypass_buffer, , False)
                nc_card_name(x) = Space(4)
                FileGet(1, nc_card_name(x), , False)
                x = x + 1
            Loop Until x > 8

            FileClose(1)

            ' The three loaders run in this order and each reuses file number 1, so each must
            ' close its files before the next opens them. Each one catches its own errors, so a
            ' failure in one does not stop the others.
            Call Process_Factor_Names()
            Call Process_Factor_Formats()
            Call Process_Level_Names()
        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the factor tables. After a 128-byte header, the name file is a list of 2-byte record
    ''' numbers, one per factor slot: slots 0-255 belong to card 0, slots 256-511 to card 1, and so
    ''' on. Each nonzero number n points to the 33-byte record at byte (n - 1) * 33 + 1 of the FD
    ''' file; a zero leaves the slot at its defaults.
    ''' </summary>
    Private Sub Process_Factor_Names()
        Dim read_buffer As String
        Dim nf_card_type As Integer
        Dim temp_reclen As Short
        Dim nf_factor As Integer
        Try
            FileOpen(1, rtn.na_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared) ' Open the name (label) file
            FileOpen(2, rtn.nf_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared) 'open the FD file

            read_buffer = Space(128)
            FileGet(1, read_buffer, , False) 'toss the 1st 128 bytes
            nf_card_type = 0 'load nf_types into the enumerated vector by card
            nf_factor = 0 'load nf_types into the enumerated vector by factor
            Do While (EOF(1) = False)
                FileGet(1, temp_reclen) 'get the record length
                If temp_reclen <> 0 Then 'load nf_types into the enumerated vector
                    read_buffer = Space(2)
                    ' Record layout: 2 skipped bytes, type, size, 2-byte position, 2-byte level
                    ' segment, category count, format number, 3 skipped bytes and a 20-character
                    ' name, 33 bytes in all. For n = 3 the read starts at byte 67.
                    FileGet(2, read_buffer, (temp_reclen - 1) * 33 + 1, False) 'get the record information
                    FileGet(2, nf_type(nf_card_type, nf_factor))
                    FileGet(2, nf_size(nf_card_type, nf_factor))
                    FileGet(2, nf_pos(nf_card_type, nf_factor))
                    FileGet(2, nf_level_seg(nf_card_type, nf_factor))
                    FileGet(2, nf_cat_levels(nf_card_type, nf_factor))
                    FileGet(2, nf_format(nf_card_type, nf_factor))
                    read_buffer = Space(3)
                    FileGet(2, read_buffer, , False)
                    read_buffer = Space(20)
                    FileGet(2, read_buffer, , False)
                    ' The name is put in proper case, so LAND VALUE becomes Land Value.
                    nf_name(nf_card_type, nf_factor) = StrConv(Routines.WipeOut(read_buffer), VbStrConv.ProperCase)
                End If
                ' The slot counter also moves on for zero entries, so list position alone decides
                ' the slot: the 300th entry (index 299) lands in card 1, slot 43.
                nf_factor = nf_factor + 1
                If nf_factor = 256 Then
                    nf_factor = 0
                    nf_card_type = nf_card_type + 1
                End If
            Loop
            FileClose(1) 'close the file
            FileClose(2) 'close the file
        Catch ex As Exception
            MsgBox("error in Process_Factor_Names rtn " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the display patterns from the U020NR file under data_path: a 2-byte count, 30 ignored
    ''' bytes, then 32-byte records stored from index 1. Reading stops at the count or at end of
    ''' file, whichever comes first.
    ''' </summary>
    Private Sub Process_Factor_Formats()
        Dim read_buffer As String
        Dim nr_count As Short
        Dim x As Integer
        Try
            nr_pathfile = data_path & "U020NR" & rtn.z_ver & rtn.z_user
            FileOpen(1, nr_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared) 'open the FD file

            FileGet(1, nr_count)
            read_buffer = Space(30)
            FileGet(1, read_buffer, , False) 'ignore the 30 bytes of info following the record count
            x = 1
            Do Until x > nr_count Or EOF(1)
                read_buffer = Space(32)
                FileGet(1, read_buffer, , False) 'get the record information
                read_buffer = Routines.WipeOut(read_buffer)
                nr_format(x) = read_buffer
                x = x + 1
            Loop
            FileClose(1) 'close the file
        Catch ex As Exception
            MsgBox("error in Process_Factor_Formats rtn " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads level names. The L file holds 2-byte record numbers: segment s starts at the number
    ''' stored at byte (s + 1) * 2 + 1 and ends before the number that follows it. The F file holds
    ''' 14-byte records, each a 2-byte value and a 12-character name.
    ''' </summary>
    Private Sub Process_Level_Names()
        Dim read_buffer As String
        Dim temp_reclen As Short
        Dim temp_high_ptr As Short
        Dim temp_row As Integer
        Dim temp_seg As Integer

        Try
            FileOpen(1, rtn.nl_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared) 'open the L pick List file
            FileOpen(2, rtn.nv_pathfile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared) 'open the F pick List file

            ' Clears every slot so that a shorter segment leaves no stale names behind.
            For temp_seg = 0 To 98
                For temp_row = 0 To 98
                    Me.nl_name(temp_seg, temp_row) = Nothing
                    Me.nl_value(temp_seg, temp_row) = 0
                Next
            Next

            temp_row = 0
            temp_seg = 0
            Do While (EOF(1) = False)
                ' For s = 0 this reads the numbers at bytes 3 and 5; if they are 5 and 9, records
                ' 5 through 8 fill rows 0 to 3 of segment 0.
                Seek(1, (temp_seg + 1) * 2 + 1)
                FileGet(1, temp_reclen)
                FileGet(1, temp_high_ptr)

                Do While (temp_reclen <> temp_high_ptr)
                    If temp_reclen <> 0 Then
                        ' Record n starts at byte (n - 1) * 14 + 1, so record 5 starts at byte 57.
                        Seek(2, (temp_reclen - 1) * 14 + 1)
                        FileGet(2, Me.nl_value(temp_seg, temp_row))
                        read_buffer = Space(12)
                        FileGet(2, read_buffer, , False)
                        Me.nl_name(temp_seg, temp_row) = Routines.WipeOut(read_buffer)
                    End If
                    temp_row = temp_row + 1
                    ' Rows are capped at 99 per segment. The seek places the F file at the
                    ' segment's end record so that the check below still reads the right record.
                    If temp_row > 98 Then
                        MsgBox("can only load " & 99 & " level names per segment(" & temp_seg + 1 & ")")
                        Seek(2, (temp_high_ptr - 1) * 14 + 1)
                        Exit Do
                    End If
                    temp_reclen = temp_reclen + 1
                Loop

                ' After the last record of a segment, the F file stands on the next segment's
                ' first record. Reading it here and finding the name Undefined ends the load.
                read_buffer = Space(14)
                FileGet(2, read_buffer, , False)
                If Mid(read_buffer, 3, 12) = "Undefined   " Then Exit Do
                temp_row = 0
                temp_seg = temp_seg + 1
                ' Segments are capped at 99.
                If temp_seg > 98 Then
                    MsgBox("can only load " & 99 & " segments")
                    Exit Do
                End If
            Loop
            FileClose(1) 'close the file
            FileClose(2) 'close the file
        Catch ex As Exception
            MsgBox("error in Process_Level_Names rtn " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one record with the op_code set by the caller and exports it, then walks its further
    ''' series cards with op_code 5. The flags are checked after each read: end of file or an abort
    ''' sets univers_eof, which stops the Start handler's loop, while record_not_found returns
    ''' without exporting.
    ''' </summary>
    Private Sub Process_Get()

        Dim x As Integer
        Dim y As Integer
        Try
            user_abort = False
            Abort = False
            EOFile = 0
            record_not_found = False
            current_series_card = 1
            Call rtn.Btrieve_Normal_Read(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, current_series_card, b_series_card_present)

            If b_max_base_rcds > 0 Then
                lbl_max_records.Text = "Database Records(" & b_max_base_rcds & ")"
            End If

            If user_abort Then
                MsgBox("User Abort", , )
                univers_eof = True
                Exit Sub
            ElseIf Abort Then
                MsgBox("Btrieve Abort", , )
                univers_eof = True
                Exit Sub
            ElseIf EOFile Then
                univers_eof = True
                Exit Sub
            ElseIf record_not_found Then
                Exit Sub
            End If

            ' Cards 1 to 6 are decoded in order into export_raw_data before Export_Recap reads
            ' fixed slots from them.
            which_card = 1
            Call Export_Data()
            which_card = 2
            Call Export_Data()
            which_card = 3
            Call Export_Data()
            which_card = 4
            Call Export_Data()
            which_card = 5
            Call Export_Data()
            which_card = 6
            Call Export_Data()

            Call Export_Recap()

            ' Clearing the decoded slots keeps one record's values from reappearing in the next
            ' export, because Export_Data leaves the slots untouched when a card buffer is empty.
            For x = 0 To 9
                For y = 0 To 300
                    export_raw_data(x, y) = Nothing
                Next
            Next

            no_more_series_cards = False
            Do While no_more_series_cards = False
                ' Each further series card is read with op_code 5 and characters 4-33 of card 1 as
                ' the key; current_series_card counts 2, 3 and so on.
                current_series_card = current_series_card + 1
                op_code = 5
                u011_low_value = Mid(rtn.DBuf(1), 4, 30)
                Call rtn.Btrieve_Normal_Read(op_code, Abort, EOFile, u011_key_nr, u011_low_value, b_max_base_rcds, record_not_found, current_series_card, b_series_card_present)

                If user_abort Then
                    MsgBox("User Abort", , )
                    univers_eof = True
                    no_more_series_cards = True
                End If
                If Abort Then
                    MsgBox("Btrieve Abort", , )
                    univers_eof = True
                    no_more_series_cards = True
                End If
                If EOFile Then
                    univers_eof = True
                    no_more_series_cards = True
                End If
                If record_not_found Then
                    no_more_series_cards = True
                End If

                ' Exporting continues only while the read says another series card is present.
                ' Lines from these cards are not added to total_write, which counts only
                ' first-card lines.
                If b_series_card_present Then
                    which_card = 1
                    Call Export_Data()
                    which_card = 2
                    Call Export_Data()
                    which_card = 3
                    Call Export_Data()
                    which_card = 4
                    Call Export_Data()
                    which_card = 5
                    Call Export_Data()
                    which_card = 6
                    Call Export_Data()

                    Call Export_Recap()

                    For x = 0 To 9
                        For y = 0 To 300
                            export_raw_data(x, y) = Nothing
                        Next
                    Next
                Else
                    no_more_series_cards = True
                End If
            Loop
        Catch ex As Exception
            MsgBox("Process_Get rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads UVRECAP.00 into data_collection and merges adjacent duplicates. A line whose code
    ''' (columns 1-9) and account (columns 10-29) match the previous kept line adds its quantity
    ''' (columns 70-79) and value (columns 80-91) into that line, and its own slot is reused by the
    ''' next read.
    ''' </summary>
    Private Sub Process_Data_Collection()

        Try
            sr = New System.IO.StreamReader(MyPath & "\UVRECAP.00")
            data_collection_opened = True
            Dim x As Integer = 0
            total_read = 0
            Dim last_code As String = Nothing
            Dim last_name As String = Nothing

            doevent_loop = 1

            While sr.Peek >= 0
                data_collection(x) = sr.ReadLine
                If doevent_loop > 10 Then
                    Application.DoEvents()
                    ' The Quit handler closes the reader before setting processed_quit, so the
                    ' reader is already closed when this returns.
                    If processed_quit Then Exit Sub
                    doevent_loop = 1
                End If
                doevent_loop = doevent_loop + 1
                total_read = total_read + 1
                ' Example: two ALND07 lines for one account, with 1.0 / 5,000 and 1.0 / 3,000,
                ' leave one line showing 2.0 and 8,000. Only neighbours merge; a duplicate
                ' separated by another line stays separate.
                If Mid(data_collection(x), 1, 9) = last_code Then
                    If Mid(data_collection(x), 10, 20) = last_name Then
                        Dim q_qty_1 As Single = Mid(data_collection(x - 1), 70, 10)
                        Dim q_val_1 As Integer = Mid(data_collection(x - 1), 80, 12)
                        Dim q_qty_2 As Single = Mid(data_collection(x), 70, 10)
                        Dim q_val_2 As Integer = Mid(data_collection(x), 80, 12)
                        q_qty_1 = q_qty_1 + q_qty_2
                        q_val_1 = q_val_1 + q_val_2
                        ' The sums are reformatted into the same widths, so the column positions
                        ' used by the sorts and reports still hold.
                        Mid(data_collection(x - 1), 70, 10) = Strings.RSet(Strings.Format(q_qty_1, "####,##0.0").ToString, 10)
                        Mid(data_collection(x - 1), 80, 12) = Strings.RSet(Strings.Format(q_val_1, "####,###,##0").ToString, 12)
                    Else
                        last_code = Mid(data_collection(x), 1, 9)
                        last_name = Mid(data_collection(x), 10, 20)
                        x = x + 1
                    End If
                Else
                    last_code = Mid(data_collection(x), 1, 9)
                    last_name = Mid(data_collection(x), 10, 20)
                    x = x + 1
                End If
                ' The bar advances once per line read, up to the total_write maximum set by the
                ' caller.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
            End While

            ' With x lines kept, the last one sits at x - 1; an empty file gives -1.
            data_max = x - 1
            ' The slot after it may still hold the last line read, already merged above.
            data_collection(x) = Nothing

        Catch ex As Exception
            MsgBox("Process_Data_Collection rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Bubble sort on the 9-character code. Only strictly greater neighbours swap, so lines with
    ''' equal codes keep their merged order. Passes repeat until one makes no swap, and the Nothing
    ''' slot after data_max stops each pass.
    ''' </summary>
    Private Sub Process_Sort_Code()
        Dim x As Integer
        Dim temp_save As String
        Try
            made_a_switch = True
            ProgressBar1.Value = 0
            Do While made_a_switch
                x = 0
                made_a_switch = False
                ' The bar counts passes and wraps back to 1 at its maximum of 1000, since the
                ' number of passes is not known ahead.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value = ProgressBar1.Value + 1
                Else
                    ProgressBar1.Value = 1
                End If
                ' Checked once per pass, so Quit stops the sort between passes.
                Application.DoEvents()
                If processed_quit Then Exit Sub
                Do While x <= data_max
                    If data_collection(x + 1) = Nothing Then Exit Do
                    ' Example: BLDG R12 at 0 and ALND07 at 1 swap, because ALND sorts before BLDG;
                    ' this puts the land groups first.
                    If Mid(data_collection(x), 1, 9) > Mid(data_collection(x + 1), 1, 9) Then
                        made_a_switch = True
                        temp_save = data_collection(x)
                        data_collection(x) = data_collection(x + 1)
                        data_collection(x + 1) = temp_save
                    End If
                    x = x + 1
                Loop
            Loop

        Catch ex As Exception
            MsgBox("Process_Sort_Code rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Sorts each run of equal codes by owner (columns 50-69), leaving the code order from
    ''' Process_Sort_Code in place. first_sort_sub marks the run's first line and strt_next_break
    ''' the first line of the next run. Each run is bubble-sorted on its own until a pass makes no
    ''' swap. The local current_code hides the field of the same name, so the printing state is
    ''' untouched.
    ''' </summary>
    Private Sub Process_Sort_Name()
        Dim I_loop As Boolean
        Dim first_sort_sub As Integer
        Dim k As Integer
        Dim strt_next_break As Integer
        Dim current_code As String
        Try
            ProgressBar1.Value = 0
            current_code = Mid(data_collection(0), 1, 9)
            first_sort_sub = 0
            I_loop = False
            Do
                made_a_switch = True
                Do While made_a_switch = True
                    k = first_sort_sub

                    made_a_switch = False
                    If ProgressBar1.Value < ProgressBar1.Maximum Then
                        ProgressBar1.Value = ProgressBar1.Value + 1
                    Else
                        ProgressBar1.Value = 1
                    End If
                    Application.DoEvents()
                    If processed_quit Then Exit Sub
                    I_loop = False
                    Do While I_loop = False

                        ' A run of one line needs no sorting: the next run starts at k + 1, or the
                        ' sort ends when k is the last line.
                        If k = first_sort_sub Then
                            If Mid(data_collection(k), 1, 9) = Mid(data_collection(k + 1), 1, 9) Then
                            Else
                                I_loop = True
                                If k = data_max Then
                                    made_a_switch = False
                                    Exit Do
                                Else
                                    strt_next_break = k + 1
                                    Exit Do
                                End If
                            End If
                        End If

                        ' An owner field that is empty at k is left in place rather than compared.
                        If Mid(data_collection(k), 50, 20) = Nothing Then
                        ElseIf Mid(data_collection(k), 50, 20) > Mid(data_collection(k + 1), 50, 20) Then
                            made_a_switch = True
                            Dim temp_save As String = data_collection(k)
                            data_collection(k) = data_collection(k + 1)
                            data_collection(k + 1) = temp_save
                        End If

                        k = k + 1
                        If k > data_max Then
                            I_loop = True
                            strt_next_break = data_max
                        Else
                            ' Reaching a line with a different code ends the pass for this run.
                            ' Example with codes A, A, B, B, B at 0-4: run A compares 0/1 and
                            ' stops at 2; run B compares 2/3 and 3/4, then sees the empty slot 5
                            ' and sets strt_next_break to 5.
                            If Mid(data_collection(k + 1), 1, 9) = current_code Then
                            Else
                                I_loop = True
                                strt_next_break = k + 1
                            End If
                        End If

                    Loop

                Loop

                ' Once the next run would start at or past data_max, no run of two or more lines
                ' remains, so the sort ends.
                If strt_next_break = data_max Or strt_next_break > data_max Then Exit Sub

                current_code = Mid(data_collection(strt_next_break), 1, 9)
                first_sort_sub = strt_next_break
            Loop

        Catch ex As Exception
            MsgBox("Process_Sort_Name rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the sorted lines to the first free name from UVRECAP.S00 to UVRECAP.S99. The date and
    ''' time captured first become the file's header line and also the date and time in every report
    ''' header.
    ''' </summary>
    Private Sub Process_Output_Sorted_File()
        Dim x As Integer
        Dim quit_loop As Boolean
        Dim file_ok As Boolean
        Try
            File_DateString = DateString
            File_TimeString = TimeString

            Do

                quit_loop = False
                x = 0
                If sorted_recap_opened Then
                    GoTo write_data
                End If
                ' Example: with S00 and S01 present, the scan stops at x = 2 and the file is
                ' UVRECAP.S02.
                Do While quit_loop = False And x <= 99

                    If System.IO.File.Exists(Me.MyPath & "\UVRECAP.S" & Strings.Format(x, "00")) Then
                        x = x + 1
                    Else
                        quit_loop = True
                    End If
                Loop
                If x > 99 Then
                    file_ok = False
                Else
                    file_ok = True
                End If

                ' All 100 names are taken. Yes loops back and rescans after the user deletes
                ' files, No returns without saving, and Cancel sets cancel_request for the Start
                ' handler.
                If file_ok = False Then
                    file_ok = True
                    Dim AnswerYesNoCancel As MsgBoxResult
                    AnswerYesNoCancel = MsgBox("You have 100 sorted recaps.  " & vbCr & _
                                               "You must delete some in order to save this sorted recap." & vbCr & _
                                               "Click Yes to Retry, when you have deleted some sorted recaps" & vbCr & _
                                               "Click No to continue and this will not save the sorted recap" & vbCr & _
                                               "Click Cancel to Abort this run.", MsgBoxStyle.YesNoCancel)

                    If AnswerYesNoCancel = MsgBoxResult.Yes Then
                        file_ok = False
                    ElseIf AnswerYesNoCancel = MsgBoxResult.No Then
                        Exit Sub
                    Else
                        cancel_request = True
                        Exit Sub
                    End If
                End If

            Loop Until file_ok

            sorted_recap_opened = True
            sw = New System.IO.StreamWriter(Me.MyPath & "\UVRECAP.S" & Strings.Format(x, "00"))

write_data:

            sw.Write(File_DateString)
            sw.Write(",")
            sw.WriteLine(File_TimeString)

            x = 0
            Do Until x > data_max
                sw.WriteLine(data_collection(x))
                If data_collection(x + 1) = Nothing Then
                    Exit Do
                End If
                x = x + 1
            Loop
            sw.Close()
            sorted_recap_opened = False
        Catch ex As Exception
            MsgBox("Process_Output_Sorted_File rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the read key number and the card order in rtn.card_type: cards 1-6 go in slots 0-5, and
    ''' slots 6-8 are zero.
    ''' </summary>
    Private Sub Btrieve_Defaults()
        u011_key_nr = 2
        temp_selfil_line = StrDup(55 + 250, Chr(0))

        rtn.card_type(0) = 1
        rtn.card_type(1) = 2
        rtn.card_type(2) = 3
        rtn.card_type(3) = 4
        rtn.card_type(4) = 5
        rtn.card_type(5) = 6
        rtn.card_type(6) = 0
        rtn.card_type(7) = 0
        rtn.card_type(8) = 0

    End Sub

    ''' <summary>
    ''' Turns the decoded cards of one record into recap lines. Account, map/block/lot and owner
    ''' come from card 1 slots 2, 26 and 3 and repeat on every line. Each nonzero code slot then
    ''' yields one line carrying its paired value slot.
    ''' </summary>
    Private Sub Export_Recap()

        Try
            ' The first call of a run replaces any old UVRECAP.00; later calls keep appending
            ' through the same writer.
            If export_recap_opened = False Then
                If System.IO.File.Exists(Me.MyPath & "\UVRECAP.00") Then
                    System.IO.File.Delete(Me.MyPath & "\UVRECAP.00")
                End If
                export_recap_opened = True
                sw = New System.IO.StreamWriter(Me.MyPath & "\UVRECAP.00")
            End If

            ' Sized once per run from the record count of the first read.
            If progress_bar_max_set Then
            Else
                progress_bar_max_set = True
                ProgressBar1.Maximum = b_max_base_rcds
                ProgressBar1.Value = 1
                ProgressBar1.Refresh()
                ProgressBar1.Update()
            End If

            export_account = export_raw_data(1, 2)
            export_map_block_lot = export_raw_data(1, 26)
            export_owner = export_raw_data(1, 3)

            ' Six land codes sit in card 2 slots 33-38, with values in 69-74. A one-character code
            ' gets a leading 0, so 7 becomes 07 and the line code reads ALND07; a code of 0 or an
            ' empty code is skipped.
            Dim x As Integer = 0
            Do
                If export_raw_data(2, 33 + x) = "0" Or export_raw_data(2, 33 + x) = Nothing Then
                Else
                    export_type = "ALND"
                    export_code = export_raw_data(2, 33 + x)
                    If Len(export_code) = 1 Then
                        export_code = "0" & export_code
                    End If
                    export_qty = "1.0"
                    export_value = export_raw_data(2, 69 + x)

                    Call Export_Write()
                End If
                x = x + 1
            Loop Until x > 5

            ' Four codes sit in slots 92-95, with values in 124-127; a one-character code is
            ' prefixed L, so 3 becomes L3.
            x = 0
            Do
                If export_raw_data(2, 92 + x) = "0" Or export_raw_data(2, 92 + x) = Nothing Then
                Else
                    export_type = "ALND"
                    export_code = export_raw_data(2, 92 + x)
                    If Len(export_code) = 1 Then
                        export_code = "L" & export_code
                    End If
                    export_qty = "1.0"
                    export_value = export_raw_data(2, 124 + x)

                    Call Export_Write()
                End If
                x = x + 1
            Loop Until x > 3

            ' Three codes sit in slots 12-14, with values in 30-32; a code is prefixed S when it
            ' is one character long.
            x = 0
            Do
                If export_raw_data(2, 12 + x) = "0" Or export_raw_data(2, 12 + x) = Nothing Then
                Else
                    export_type = "ALND"
                    export_code = export_raw_data(2, 12 + x)
                    If Len(export_code) = 1 Then
                        export_code = "S" & export_code
                    End If
                    export_qty = "1.0"
                    export_value = export_raw_data(2, 30 + x)

                    Call Export_Write()
                End If
                x = x + 1
            Loop Until x > 2

            ' Card 1 slot 117 picks the building part. R exports a BLDG 101 line valued from card
            ' 3 slot 71, then up to seven card-4 codes (slots 2-8) prefixed R. Their whole-number
            ' quantities come from slots 9-15 with .0 added, and their values from slots 86-92.
            If export_raw_data(1, 117) = "R" Then
                If export_raw_data(3, 71) = Nothing Then
                Else
                    export_type = "BLDG"
                    export_code = "101"
                    export_qty = "1.0"
                    export_value = export_raw_data(3, 71)

                    Call Export_Write()
                End If

                x = 0
                Do
                    If Len(export_raw_data(4, 2 + x)) = 0 Or export_raw_data(4, 2 + x) = Nothing Then
                    Else
                        export_type = "BLDG"
                        export_code = "R" & export_raw_data(4, 2 + x)
                        export_qty = export_raw_data(4, 9 + x) & ".0"
                        export_value = export_raw_data(4, 86 + x)

                        Call Export_Write()
                    End If
                    x = x + 1
                Loop Until x > 6
            End If

            ' C exports the card-5 slot 5 code valued from slot 177, then up to six card-6 codes
            ' (slots 2-7) prefixed C, with values from slots 56-61. Any other letter adds no
            ' building lines.
            If export_raw_data(1, 117) = "C" Then
                If export_raw_data(5, 5) = Nothing Then
                Else
                    export_type = "BLDG"
                    export_code = export_raw_data(5, 5)
                    export_qty = "1.0"
                    export_value = export_raw_data(5, 177)

                    Call Export_Write()
                End If

                x = 0
                Do
                    If Len(export_raw_data(6, 2 + x)) = 0 Or export_raw_data(6, 2 + x) = Nothing Then
                    Else
                        export_type = "BLDG"
                        export_code = "C" & export_raw_data(6, 2 + x)
                        export_qty = "1.0"
                        export_value = export_raw_data(6, 56 + x)

                        Call Export_Write()
                    End If
                    x = x + 1
                Loop Until x > 5
            End If
            ' One step per record, matching the maximum set from the record count.
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ProgressBar1.Value = ProgressBar1.Value + 1
            End If

        Catch ex As Exception
            MsgBox("Export_Recap rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one fixed-width line of 91 characters: type in columns 1-4, code 5-9, account 10-29
    ''' left-aligned, map/block/lot 30-49 right-aligned, owner 50-69, then quantity 70-79 and value
    ''' 80-91 right-aligned. The merge, the sorts and the reports all read these column positions.
    ''' </summary>
    Private Sub Export_Write()
        Try
            sw.Write(Strings.LSet(export_type, 4))
            sw.Write(Strings.LSet(export_code, 5))
            sw.Write(Strings.LSet(export_account, 20))
            sw.Write(Strings.RSet(export_map_block_lot, 20))
            sw.Write(Strings.LSet(export_owner, 20))
            sw.Write(Strings.RSet(export_qty, 10))
            sw.WriteLine(Strings.RSet(export_value, 12))

            ' Only lines from a record's first series card are counted; the total sets the
            ' progress maximum for the merge.
            If current_series_card = 1 Then
                total_write = total_write + 1
            End If

        Catch ex As Exception
            MsgBox("Export_Write rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Decodes each factor of card which_card into text. The factor's type picks the conversion,
    ''' and its position and size select bytes of rtn.DBuf(which_card). Numeric types are formatted
    ''' with the factor's pattern from nr_format after it passes through Prep_Format. Results go to
    ''' export_raw_data(which_card, z). An empty card buffer returns at once and leaves the slots as
    ''' they were.
    ''' </summary>
    Private Sub Export_Data()
        Dim temp_char As Byte
        Dim temp_long As Integer
        Dim temp_string As String
        Dim temp_integer As Short
        Dim temp_format As String
        Dim temp_single As Single
        Dim temp_double As Double
        Dim temp_string2 As String
        Dim z As Integer
        Dim single_byte_data_type As Byte
        Dim comp_string As String
        Dim sub_string As String

        Try

            temp_string = Nothing
            For z = 1 To nc_max_card_factors(which_card - 1)
                If rtn.DBuf(which_card) = Nothing Then
                    Exit Sub
                End If

                single_byte_data_type = nf_type(which_card - 1, z - 1)

                Select Case single_byte_data_type
                    Case Is = 0 '/* 0=c-string */
                        sub_string = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        temp_string = Routines.Convert_String_to_Hex(sub_string)
                        ' On card 1, the first three bytes are also taken in reverse order, given
                        ' a trailing NUL, converted to an integer and appended in parentheses
                        ' after the hex text.
                        If which_card = 1 Then
                            comp_string = Mid(sub_string, 3, 1)
                            comp_string = comp_string & Mid(sub_string, 2, 1)
                            comp_string = comp_string & Mid(sub_string, 1, 1)
                            comp_string += vbNullChar
                            Dim comp_integer As Integer = Routines.Convert_String_to_True_Integer(comp_string)
                            temp_string = temp_string & "(" & comp_integer.ToString & ")"
                        End If
                    Case Is = 1 '/* 1=string */
                        sub_string = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        sub_string = Routines.WipeOut(sub_string)
                        temp_string = Mid(sub_string, 1, nf_size(which_card - 1, z - 1)) & " "
                        temp_string = RTrim(temp_string)
                    Case Is = 2 '/* 2=integer */
                        temp_string2 = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        temp_integer = Routines.Convert_String_to_Integer(temp_string2)
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_integer, temp_format))
                    Case Is = 3 '/* 3=single */
                        temp_string2 = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        temp_single = Routines.Convert_String_to_Single(temp_string2)
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_single, temp_format))
                    Case Is = 4 '/* 4=double */
                        temp_string2 = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        temp_double = Routines.Convert_String_to_Double(temp_string2)
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_double, temp_format))
                    Case Is = 5 '/* 5=3-byte signed (2-byte signed short and 1-byte signed charracter) */
                        ' Types 5 and 7 both use only the first byte of the slice, as its
                        ' character code.
                        temp_char = Asc(Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1)))
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_char, temp_format))
                    Case Is = 7 '/* 7=single-byte unsignedcharacter (0-255) */
                        temp_char = Asc(Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1)))
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_char, temp_format))
                    Case Is = 9 '/* 9=1-byte unsigned character plus 1-byte unsigned short */
                        comp_string = Mid(rtn.DBuf(which_card), nf_pos(which_card - 1, z - 1), nf_size(which_card - 1, z - 1))
                        temp_long = Routines.Convert_String_to_True_Integer(comp_string)
                        temp_format = Prep_Format(nr_format(nf_format(which_card - 1, z - 1)))
                        temp_string = RTrim(Strings.Format(temp_long, temp_format))

                End Select

                ' Factor z is stored at index z, so slot 0 of each card is never used.
                export_raw_data(which_card, z) = temp_string
            Next

        Catch ex As Exception
            MsgBox("Export_Data rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a display pattern into one that shows zeros. Every placeholder after the decimal
    ''' point, and the one just before it, becomes 0, so #,###.## becomes #,##0.00. Without a point
    ''' only the last character becomes 0, so #,### becomes #,##0. The Mid statement overwrites
    ''' characters in place, so the length never changes.
    ''' </summary>
    Private Function Prep_Format(ByVal print_temp_format) As Object
        Dim z As Integer
        Try

            print_temp_format = RTrim(print_temp_format)
            If InStr(print_temp_format, ".") > 0 Then
                z = Len(print_temp_format)
                Do
                    If Mid(print_temp_format, z, 1) = "." Then
                        If z > 1 Then
                            Mid(print_temp_format, z - 1, 2) = "0."
                            Exit Do
                        End If
                    Else
                        Mid(print_temp_format, z, 1) = "0"
                    End If
                    z -= 1
                Loop
            Else
                ' An empty pattern, such as the never-loaded nr_format(0), makes Mid start at
                ' position 0, which throws; the catch then shows a message and returns err.
                Mid(print_temp_format, Len(print_temp_format), 1) = "0"
            End If
            Return print_temp_format
        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Prep_Format = "err"
        End Try
    End Function

    ''' <summary>
    ''' Closes whichever stream is open and sets processed_quit, which the Start handler's record
    ''' loop, the merge and the sorts check after DoEvents. The abort message appears only while the
    ''' run is unfinished, judged by the summary button still being disabled.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        If export_recap_opened Then
            sw.Close()
            export_recap_opened = False
        End If
        If data_collection_opened Then
            sr.Close()
            data_collection_opened = False
        End If
        processed_quit = True
        If Button_View_Summary.Enabled Then
        Else
            MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' The first click only opens the RecapList selection dialog; each later click runs the whole
    ''' recap. The steps must stay in this order. Process_Get writes UVRECAP.00, and
    ''' Process_Data_Collection reads it back and merges neighbours. The code sort must come before
    ''' the owner sort, because the owner sort works on runs of equal code. The output then writes
    ''' the sorted array.
    ''' </summary>
    Private Sub Button_Start_Recap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start_Recap.Click
        Dim temp_sub As Integer
        Dim y As Integer

        Try
            If processed_search = False Then
                processed_search = True
                Dim Search As New RecapList(Me)
                Search.ShowDialog(Me)
            Else

                Button_Start_Recap.Enabled = False
                ProgressBar1.Visible = True
                Label2.Text = "Collecting Data"
                Application.DoEvents()

                univers_eof = False
                For temp_sub = 0 To 9
                    For y = 0 To 300
                        export_raw_data(temp_sub, y) = Nothing
                    Next
                Next

                total_write = 0

                current_series_card = 1
                ' The first read uses op_code 12 with a key of 30 NULs, then op_code 6 for each
                ' following record until a read reports end of file.
                u011_low_value = StrDup(30, Chr(0))
                op_code = 12
                Call Process_Get()
                ' Each pass of this loop handles one record and all of its series cards.
                Do While (univers_eof = False)
                    current_series_card = 1
                    op_code = 6
                    Call Process_Get()
                    If doevent_loop > 10 Then
                        Application.DoEvents()
                        If processed_quit Then Exit Do
                        doevent_loop = 1
                    End If
                    doevent_loop = doevent_loop + 1
                Loop

                If processed_quit Then
                    MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
                    Me.Close()
                    ' A Quit handled before the first record finds the writer not yet open.
                    If export_recap_opened Then sw.Close()
                    Exit Sub
                Else
                    sw.Close()
                    export_recap_opened = False
                End If

                Label2.Text = "Merge Dups"
                ProgressBar1.Value = 1
                ' The merge advances the bar once per line, so its maximum is the number of
                ' first-card lines written.
                ProgressBar1.Maximum = total_write
                Application.DoEvents()
                Call Process_Data_Collection()
                If processed_quit Then
                    MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
                    Me.Close()
                    ' A Quit handled before Process_Data_Collection finds the reader not yet open.
                    If data_collection_opened Then sr.Close()
                    Exit Sub
                Else
                    sr.Close()
                    data_collection_opened = False
                End If

                ' With save_unsorted_recap False, UVRECAP.00 is removed once merged, and the
                ' merged lines live only in data_collection until the sorted file is written.
                If save_unsorted_recap Then
                Else
                    If System.IO.File.Exists(Me.MyPath & "\UVRECAP.00") Then
                        System.IO.File.Delete(Me.MyPath & "\UVRECAP.00")
                    End If
                End If

                Label2.Text = "Sorting by Code"
                ProgressBar1.Value = 1
                ' The sort bars count passes and wrap at 1000.
                ProgressBar1.Maximum = 1000
                Application.DoEvents()
                Call Process_Sort_Code()
                If processed_quit Then
                    MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
                    Me.Close()
                    Exit Sub
                End If

                Label2.Text = "Sorting by Name"
                ProgressBar1.Value = 1
                ProgressBar1.Maximum = 1000
                Application.DoEvents()
                Call Process_Sort_Name()
                If processed_quit Then Exit Sub
                ' Cleared so that Process_Output_Sorted_File searches for a free file name instead
                ' of reusing sw.
                sorted_recap_opened = False

                Call Process_Output_Sorted_File()
                If cancel_request Then
                    MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
                    Me.Close()
                    Exit Sub
                End If

                If processed_quit Then
                    MsgBox("Recap processing aborted", MsgBoxStyle.Critical, "Univers Recap")
                    Me.Close()
                Else

                    ProgressBar1.Visible = False
                    Label2.Text = "."
                    MsgBox("Recap Collection/Sorting Finished", MsgBoxStyle.Information, "Univers Recap")

                    ' The view buttons are enabled only after a finished run. The Quit handler
                    ' uses the summary button's state to tell a finished run from an aborted one.
                    Button_Start_Recap.Enabled = False
                    Button_View_Detail.Enabled = True
                    Button_View_Summary.Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox("Button_Start_Recap_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub Button_View_Summary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_View_Summary.Click
        Try
            doing_preview = True
            which_to_print = "s"
            code_total_sub = 0
            Do
                code_total_count(code_total_sub) = Nothing
                code_total_cat(code_total_sub) = Nothing
                code_total_qty(code_total_sub) = Nothing
                code_total_value(code_total_sub) = Nothing
                code_total_sub = code_total_sub + 1
            Loop Until code_total_sub > 1000
            code_total_sub = 0
            data_sub = 0

            Dim x As Integer
            For x = 0 To 1
                grand_total_count(x) = Nothing
                grand_total_qty(x) = Nothing
                grand_total_value(x) = Nothing
            Next

            Call Process_Print_Button()

        Catch ex As Exception
            MsgBox("Button_View_Summary_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same reset as for the summary, without the grand totals, which the detail report does not
    ''' print.
    ''' </summary>
    Private Sub Button_View_Detail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_View_Detail.Click
        Try
            doing_preview = True
            which_to_print = "d"
            code_total_sub = 0
            Do
                code_total_count(code_total_sub) = Nothing
                code_total_cat(code_total_sub) = Nothing
                code_total_qty(code_total_sub) = Nothing
                code_total_value(code_total_sub) = Nothing
                code_total_sub = code_total_sub + 1
            Loop Until code_total_sub > 1000
            code_total_sub = 0
            data_sub = 0

            Call Process_Print_Button()

        Catch ex As Exception
            MsgBox("Button_View_Detail_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the page counters and the report walk, then shows the document in preview or through
    ''' the print dialog; both view buttons set doing_preview. Page ranges are offered only for the
    ''' detail report. A fixed-pitch 7-point Courier New font keeps the space-padded columns
    ''' aligned.
    ''' </summary>
    Private Sub Process_Print_Button()
        Dim Result As DialogResult
        Try
            print_page_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True
            Select Case which_to_print
                Case Is = "d"
                    PrintDialog1.AllowSomePages = True
                Case Is = "s"
                    PrintDialog1.AllowSomePages = False
            End Select
            data_sub = 0
            did_summary_detail_once = False
            did_reset_once = False
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers"

            If set_landscape Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If

            printFont = New Font("Courier New", 7)

            listbox_index = 0

            If doing_preview Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()
            Else
                Result = PrintDialog1.ShowDialog()
                If Result = Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If
            ' Resetting the range afterwards makes FromPage 0 again, the value that
            ' what_page_to_print and the page loops read as "print every page".
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        Catch ex As Exception
            MsgBox("Process_Print_Button rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called once per page. In preview the report runs straight through. A later print pass starts
    ''' with the page counters, and for the summary also the walk and grand totals, already advanced
    ''' by the preview, so the first printed page resets them. The summary reuses the per-code
    ''' totals from the preview because did_summary_detail_once stays set.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim x As Integer
        Try
            Select Case which_to_print
                Case Is = "d"
                    If PrintDocument1.PrintController.IsPreview Then
                        Call Print_Detail(sender, e)
                    Else
                        If did_reset_once = False Then
                            did_reset_once = True
                            print_page_count = 1
                            what_page_am_i_on = 1
                            Call Print_Detail(sender, e)
                        Else
                            Call Print_Detail(sender, e)
                        End If
                    End If
                Case Is = "s"
                    If PrintDocument1.PrintController.IsPreview Then
                        Call Print_Summary(sender, e)
                    Else
                        If did_reset_once = False Then
                            did_reset_once = True
                            data_sub = 0
                            code_total_sub = 0
                            For x = 0 To 1
                                grand_total_count(x) = Nothing
                                grand_total_qty(x) = Nothing
                                grand_total_value(x) = Nothing
                            Next
                            print_page_count = 1
                            what_page_am_i_on = 1
                            Call Print_Summary(sender, e)
                        Else
                            Call Print_Summary(sender, e)
                        End If
                    End If
            End Select

        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the detail report, one page per call. Each page has the header, a heading with the
    ''' code and its category name, column titles and a rule, then lines until three lines short of
    ''' the page or until the code changes. A code change prints the group's count, quantity and
    ''' value totals, records them in the code_total arrays and ends the page, so every code starts
    ''' on a new page.
    ''' </summary>
    Private Sub Print_Detail(ByRef sender As Object, ByRef e As Object)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = 10
        Dim topMargin As Single = 50
        Dim blackPen As New Pen(Color.Black, 1)

        Dim temp_cat As String = Nothing

        Try
            Do

                ' data_sub = 0 marks a report not yet started or just finished; the detail then
                ' begins at index 0.
                If data_sub = 0 Then
                    data_sub = 0
                    current_code = Mid(data_collection(data_sub), 1, 9)
                    tot_current_count = 0
                    tot_current_qty = 0
                    tot_current_value = 0
                End If

                e.HasMorePages = False

                ' Lines per page is the margin height divided by the font's line height; the body
                ' stops three lines short of it.
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Call Print_Top_Header_Detail(e, yPos, count, leftMargin, topMargin, blackPen)

                ' Columns 5-9 of the line hold the code without its type, for example 07 for
                ' ALND07.
                line = Space(2) & Mid(data_collection(data_sub), 5, 5)

                If Mid(current_code, 1, 4) = "ALND" Then
                    Dim temp_type As String = Mid(current_code, 5, 1)
                    If temp_type = "L" Then
                        ' Land codes are read as level rows. "ALNDL3   " is row 3 of the segment
                        ' in field slot (1, 91), "ALNDS2   " is row 2 of slot (1, 11), and "ALND07
                        ' " is row 7 of slot (1, 32). Level segments are stored 1-based, hence the
                        ' - 1.
                        temp_cat = Me.nl_name(Me.nf_level_seg(1, 91) - 1, Mid(current_code, 6, 1))
                    ElseIf temp_type = "S" Then
                        temp_cat = Me.nl_name(Me.nf_level_seg(1, 11) - 1, Mid(current_code, 6, 1))
                    Else
                        temp_cat = Me.nl_name(Me.nf_level_seg(1, 32) - 1, Mid(current_code, 5, 2))
                    End If
                Else
                    ' Building codes take their category name from a lookup file under data_path.
                    ' R codes use vg002.dat and C codes use vg006.dat, both keyed by the three
                    ' characters after the letter; any other code uses vg004.dat, keyed by columns
                    ' 5-7.
                    Dim temp_type As String = Mid(current_code, 5, 1)
                    If temp_type = "R" Then
                        temp_cat = rtn.Get_VG_File(data_path, "vg002.dat", Mid(current_code, 6, 3))
                    ElseIf temp_type = "C" Then
                        temp_cat = rtn.Get_VG_File(data_path, "vg006.dat", Mid(current_code, 6, 3))
                    Else
                        temp_cat = rtn.Get_VG_File(data_path, "vg004.dat", Mid(current_code, 5, 3))
                    End If
                End If

                line = line & " " & temp_cat

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                count += 1

                line = "Property" + Space(29) + "Owner  Name" + Space(23) + "Count    Assessment"

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                count += 1

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

                count += 1

                Do Until count >= linesPerPage - 3
                    If data_sub > data_max Then
                        line = Nothing
                        data_sub = 0
                        Exit Do
                    End If

                    ' Detail columns are account, map/block/lot, owner, quantity and value, each
                    ' followed by two spaces.
                    line = Mid(data_collection(data_sub), 10, 20) & Space(2) & Mid(data_collection(data_sub), 30, 20) & _
                                               Space(2) & Mid(data_collection(data_sub), 50, 20) & Space(2) & _
                                               Mid(data_collection(data_sub), 70, 10) & Space(2) & _
                                               Mid(data_collection(data_sub), 80, 12) & Space(2)

                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                    Call what_page_to_print()
                    If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                    count += 1
                    tot_current_count = tot_current_count + 1
                    ' Quantity and value are read back from their formatted columns and summed for
                    ' the group total.
                    tot_current_qty = tot_current_qty + Mid(data_collection(data_sub), 70, 10)
                    tot_current_value = tot_current_value + Mid(data_collection(data_sub), 80, 12)
                    data_sub = data_sub + 1

                    If Mid(data_collection(data_sub), 1, 9) = current_code Then
                    Else
                        line = " "
                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                        Call what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                        count += 1

                        ' The group total line shows the count, the word Total with the category
                        ' name cut or padded to 15, then quantity and value.
                        line = Space(3) & RSet(Strings.Format(tot_current_count, "#,###,###,##0"), 13) & " Values" _
                                     & Space(7) & "Total  " & LSet(temp_cat, 15) & Space(9) & Strings.RSet(Strings.Format(tot_current_qty, "#,###,###,##0.0"), 15) & _
                                     Space(1) & Strings.RSet(Strings.Format(tot_current_value, "#,###,###,##0"), 13)

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))
                        ' The group totals are also kept by index; the summary rebuilds its own
                        ' list on its first pass.
                        code_total_code(code_total_sub) = current_code
                        code_total_count(code_total_sub) = tot_current_count
                        code_total_cat(code_total_sub) = temp_cat
                        code_total_qty(code_total_sub) = tot_current_qty
                        code_total_value(code_total_sub) = tot_current_value
                        code_total_sub = code_total_sub + 1

                        Call what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                        count += 1

                        current_code = Mid(data_collection(data_sub), 1, 9)
                        tot_current_count = 0
                        tot_current_qty = 0
                        tot_current_value = 0

                        ' An empty next code means the data is done, so this page is the last.
                        If Mid(data_collection(data_sub), 1, 9) = Nothing Then
                            line = Nothing
                            data_sub = 0
                        End If
                        Exit Do
                    End If
                    If data_sub > data_max Then
                        line = Nothing
                        data_sub = 0
                        Exit Do
                    End If
                Loop

                ' line stays non-empty while data remains, which asks for another page; on the
                ' last page did_reset_once is cleared for the next print pass.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                    did_reset_once = False
                End If

                count = 80
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

                count += 1

                line = Space(14) & Space(32) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                ' With no range, one page is drawn per call. With a range, pages before FromPage
                ' are drawn on the same page with drawing turned off, looping until a wanted page
                ' is drawn. Example with FromPage 3 and ToPage 4: the first call passes pages 1
                ' and 2 unseen and draws page 3; the next call draws page 4 and then, with the
                ' count at 5, ends the document.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                Else
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub
                        Else
                            linesPerPage = 0
                            yPos = 0
                            count = 0
                            leftMargin = 10
                            topMargin = 50
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Drawing is turned off for a page outside FromPage to ToPage; FromPage 0 means no range, so
    ''' every page is drawn.
    ''' </summary>
    Private Sub what_page_to_print()
        Try
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
            ElseIf PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the banner, a centred title with the file date and time at either end, and a rule,
    ''' moving count down three lines. Because the parameters are ByRef, the caller's count and yPos
    ''' come back advanced.
    ''' </summary>
    Private Sub Print_Top_Header_Detail(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Dim temp_center As Integer
        Dim temp_text As String
        Try

            line = Space(30) & "A B C   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

            count += 1

            temp_text = RTrim(Me.rtn.z_user_name) & "  Recap"
            ' Centring pads both sides of a 109-column line. A title of 11 characters gets (109 -
            ' 11) / 2 = 49 spaces on each side; for 12 characters, 48.5 rounds to 48 under CInt's
            ' round-half-to-even.
            temp_center = CInt((109 - Len(temp_text)) / 2)
            line = File_DateString & Space(temp_center) & temp_text & Space(temp_center) & File_TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

            count += 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header_Detail rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same header as the detail report, with Summary in the title.
    ''' </summary>
    Private Sub Print_Top_Header_Summary(ByRef e As Object, ByRef yPos As Object, ByRef count As Object, ByRef leftMargin As Object, ByRef topMargin As Object, ByRef blackPen As Object)
        Dim temp_center As Integer
        Dim temp_text As String
        Try
            line = Space(30) & "A B C   U N I V E R S   S Y S T E M (c) 1986-2012" & Space(8) & "Ver " & rtn.z_rpt_version

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

            count += 1

            temp_text = RTrim(Me.rtn.z_user_name) & "  Summary"
            temp_center = CInt((109 - Len(temp_text)) / 2)
            line = File_DateString & Space(temp_center) & temp_text & Space(temp_center) & File_TimeString

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

            count += 1

            yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

            Call what_page_to_print()
            If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

            count += 1
        Catch ex As Exception
            MsgBox("Print_Top_Header_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the summary report. On its first call it walks the whole data collection once,
    ''' totalling each run of equal codes into the code_total arrays with its category name; the
    ''' page test never trips there because count does not change inside that loop. The pages then
    ''' list those totals, adding land groups into grand total 0 and all others into grand total 1,
    ''' and end with both grand totals.
    ''' </summary>
    Private Sub Print_Summary(ByRef sender As Object, ByRef e As Object)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = 10
        Dim topMargin As Single = 50
        Dim blackPen As New Pen(Color.Black, 1)

        Dim temp_cat As String = Nothing

        Try
            Do

                ' The summary begins at index 0.
                If data_sub = 0 Then
                    data_sub = 0
                    current_code = Mid(data_collection(data_sub), 1, 9)
                    tot_current_count = 0
                    tot_current_qty = 0
                    tot_current_value = 0
                End If

                e.HasMorePages = False

                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                Call Print_Top_Header_Summary(e, yPos, count, leftMargin, topMargin, blackPen)

                line = Space(3) & "Type   " & _
                      "Class" & Space(26) & _
                      "Number" & Space(17) & _
                      "Count" & Space(8) & _
                      "Assessment"

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                count += 1

                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

                count += 1

                If did_summary_detail_once = False Then
                    Do Until count >= linesPerPage - 3
                        tot_current_count = tot_current_count + 1
                        tot_current_qty = tot_current_qty + Mid(data_collection(data_sub), 70, 10)
                        tot_current_value = tot_current_value + Mid(data_collection(data_sub), 80, 12)
                        data_sub = data_sub + 1

                        ' A code change closes the group at the line just passed and starts the
                        ' next group from data_sub.
                        If Mid(data_collection(data_sub), 1, 9) = current_code Then
                        Else
                            code_total_code(code_total_sub) = current_code
                            code_total_count(code_total_sub) = tot_current_count

                            If Mid(current_code, 1, 4) = "ALND" Then
                                Dim temp_type As String = Mid(current_code, 5, 1)
                                If temp_type = "L" Then
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 91) - 1, Mid(current_code, 6, 1))
                                ElseIf temp_type = "S" Then
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 11) - 1, Mid(current_code, 6, 1))
                                Else
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 32) - 1, Mid(current_code, 5, 2))
                                End If
                            Else
                                Dim temp_type As String = Mid(current_code, 5, 1)
                                If temp_type = "R" Then
                                    temp_cat = rtn.Get_VG_File(data_path, "vg002.dat", Mid(current_code, 6, 3))
                                ElseIf temp_type = "C" Then
                                    temp_cat = rtn.Get_VG_File(data_path, "vg006.dat", Mid(current_code, 6, 3))
                                Else
                                    temp_cat = rtn.Get_VG_File(data_path, "vg004.dat", Mid(current_code, 5, 3))
                                End If
                            End If

                            code_total_cat(code_total_sub) = temp_cat
                            code_total_qty(code_total_sub) = tot_current_qty
                            code_total_value(code_total_sub) = tot_current_value
                            code_total_sub = code_total_sub + 1

                            current_code = Mid(data_collection(data_sub), 1, 9)
                            tot_current_count = 0
                            tot_current_qty = 0
                            tot_current_value = 0
                        End If
                        ' Since the slot after data_max is empty, the last group was just closed
                        ' above. This records an entry with an empty code, which ends the listing
                        ' below.
                        If data_sub > data_max Then
                            code_total_code(code_total_sub) = current_code
                            code_total_count(code_total_sub) = tot_current_count

                            If Mid(current_code, 1, 4) = "ALND" Then
                                Dim temp_type As String = Mid(current_code, 5, 1)
                                If temp_type = "L" Then
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 91) - 1, Mid(current_code, 6, 1))
                                ElseIf temp_type = "S" Then
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 11) - 1, Mid(current_code, 6, 1))
                                Else
                                    temp_cat = Me.nl_name(Me.nf_level_seg(1, 32) - 1, Mid(current_code, 5, 2))
                                End If
                            Else
                                Dim temp_type As String = Mid(current_code, 5, 1)
                                If temp_type = "R" Then
                                    temp_cat = rtn.Get_VG_File(data_path, "vg002.dat", Mid(current_code, 6, 3))
                                ElseIf temp_type = "C" Then
                                    temp_cat = rtn.Get_VG_File(data_path, "vg006.dat", Mid(current_code, 6, 3))
                                Else
                                    temp_cat = rtn.Get_VG_File(data_path, "vg004.dat", Mid(current_code, 5, 3))
                                End If
                            End If

                            code_total_cat(code_total_sub) = temp_cat
                            code_total_qty(code_total_sub) = tot_current_qty
                            code_total_value(code_total_sub) = tot_current_value
                            line = Nothing
                            data_sub = 0
                            did_summary_detail_once = True
                            Exit Do
                        End If
                    Loop
                End If

                ' On page 1 the listing starts at the first group; later pages continue from where
                ' the previous page stopped.
                If print_page_count = 1 Then
                    code_total_sub = 0
                End If

                Do Until count >= linesPerPage - 3
                    ' Land rows show LAND as the type; other rows show the first four characters,
                    ' such as BLDG.
                    If Mid(code_total_code(code_total_sub), 1, 4) = "ALND" Then
                        line = Space(3) & "LAND"
                    Else
                        line = Space(3) & Mid(code_total_code(code_total_sub), 1, 4)
                    End If

                    line = line & Space(3) & Mid(code_total_code(code_total_sub), 5, 5)

                    line = line & Space(1) & LSet(code_total_cat(code_total_sub), 15) & Space(3) _
                                 & RSet(Strings.Format(code_total_count(code_total_sub), "#,###,###,##0"), 13) & Space(7) _
                                 & RSet(Strings.Format(code_total_qty(code_total_sub), "#,###,###,##0.0"), 15) & Space(5) _
                                 & RSet(Strings.Format(code_total_value(code_total_sub), "#,###,###,##0"), 13)

                    If Mid(code_total_code(code_total_sub), 1, 4) = "ALND" Then
                        grand_total_count(0) = grand_total_count(0) + code_total_count(code_total_sub)
                        grand_total_qty(0) = grand_total_qty(0) + code_total_qty(code_total_sub)
                        grand_total_value(0) = grand_total_value(0) + code_total_value(code_total_sub)
                    Else
                        grand_total_count(1) = grand_total_count(1) + code_total_count(code_total_sub)
                        grand_total_qty(1) = grand_total_qty(1) + code_total_qty(code_total_sub)
                        grand_total_value(1) = grand_total_value(1) + code_total_value(code_total_sub)
                    End If
                    code_total_sub = code_total_sub + 1

                    yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                    Call what_page_to_print()
                    If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                    count += 1

                    ' An empty code in the next slot means the list is done, so a blank line and
                    ' the two grand totals close the report.
                    If code_total_code(code_total_sub) = Nothing Then
                        line = " "
                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                        Call what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                        count += 1

                        ' The grand totals reuse the row's column widths so that they line up
                        ' under count, quantity and value.
                        line = "   Grand Total Land " + Space(12) + Space(2) + _
                               Strings.RSet(Strings.Format(grand_total_count(0), "#,###,###,##0"), 13) + Space(7) + _
                               Strings.RSet(Strings.Format(grand_total_qty(0), "#,###,###,##0.0"), 15) + Space(5) + _
                               Strings.RSet(Strings.Format(grand_total_value(0), "#,###,###,##0"), 13)

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                        Call what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                        count += 1
                        line = "   Grand Total Bldg " + Space(12) + Space(2) + _
                               Strings.RSet(Strings.Format(grand_total_count(1), "#,###,###,##0"), 13) + Space(7) + _
                               Strings.RSet(Strings.Format(grand_total_qty(1), "#,###,###,##0.0"), 15) + Space(5) + _
                               Strings.RSet(Strings.Format(grand_total_value(1), "#,###,###,##0"), 13)

                        yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                        Call what_page_to_print()
                        If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                        count += 1

                        line = Nothing

                        Exit Do

                    Else
                        If count >= linesPerPage - 3 Then Exit Do
                    End If
                Loop

                ' As in Print_Detail, a remaining line asks for another page.
                If line IsNot Nothing Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                    did_reset_once = False
                End If

                ' Footer and page-range handling match Print_Detail.
                count = 80
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawLine(blackPen, leftMargin, yPos, leftMargin + 775, yPos)

                count += 1

                line = Space(14) & Space(32) & Space(75) & "Page " & LSet(Format(print_page_count, "##0"), 3)
                yPos = topMargin + (count * printFont.GetHeight(e.Graphics))

                Call what_page_to_print()
                If do_i_print_this_page Then e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat)

                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1

                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    Exit Do
                Else
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        Exit Do
                    Else
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            Exit Sub
                        Else
                            linesPerPage = 0
                            yPos = 0
                            count = 0
                            leftMargin = 10
                            topMargin = 50
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
            MsgBox("Print_Summary rtn failed: " & ex.ToString)
        End Try
    End Sub
End Class
