' Sets up the report generator form. The constructor sizes the working arrays, points logging and
' file names at the data path, and reads the index record for the chosen entry. It then loads the
' 48-byte data and calc records, the ADDITION.DAT lookup table, the option controls and the
' GFX001.DAT name-value pairs. The Load handler copies the selection record into temp_selfil_line,
' writes the modifier values into it, and fills the two list boxes and the selection controls from
' that copy. State moves through form fields: _dataIndex, _calcDataIndex and _universAdditionIndex
' are shared loop indexes, and the record limits read here must be set before Load_Data_Table
' runs.
Imports System.IO

Namespace Univers.Net134
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal uv As Routines, ByVal idx As Short, ByVal s As Selfil.SelfilParms)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ReDim univers_data(999)
        ' The array has upper bound 999, so it holds 1000 slots; slot 0 is left for a blank entry
        ' and data records go into 1 onward.
        univers_data_max_compiled = 999
        ' Calc records use slots 1 to 200, and the same index is used in the factor and format
        ' arrays that are sized alongside them.
        ReDim univers_calc_data(200), univers_calc_factor(200), univers_calc_format(200)
        ReDim univers_addition_data(199)
        ' Load_Addition_Data_Table stops storing once its index passes this bound, so it must
        ' match the ReDim above.
        univers_addition_max_compiled = 199
        ReDim selfil_card_type(4), selfil_card_nr(12)
        ReDim selfil_srch_card_type(4), selfil_srch_item_nr(4), selfil_srch_condition(4), selfil_srch_relation(4), selfil_srch_string(4)
        ReDim sketch_lines_x1(99), sketch_lines_y1(99), sketch_lines_x2(99), sketch_lines_y2(99)
        ReDim area_name(99)
        ReDim uit_pointer(29), uit_row_count(29), uit_row_hdr_type(29), uit_row_hdr_lgth(29), uit_row_search_method(29), uit_row_desc(29)
        ReDim uit_col_count(29), uit_col_hdr_type(29), uit_col_hdr_lgth(29), uit_col_search_method(29), uit_col_desc(29)
        ReDim uit_cell_rcd_lgth(29), uit_cell_element_count(29)
        ' The second dimension allows ten elements per cell for each of the 30 tables.
        ReDim uit_cell_element_start_position(29, 9), uit_cell_element_type(29, 9), uit_cell_element_desc(29, 9)
        ReDim uit_row_hdr_value(29, 98), uit_col_hdr_value(29, 98)
        ' The 30 x 99 x 99 x 10 bounds give 2,940,300 elements, allocated when the form is built
        ' whether or not a table is used.
        ReDim uit_element(29, 98, 98, 9)
        blackPen = New Pen(Color.Black)
        sketch_blackPen = New Pen(Color.Black)
        sketch_whitePen = New Pen(Color.White)
        sketch_clearPen = New Pen(Color.Transparent)
        _brush = Brushes.Black
        sketch_margin = 20
        display_program_name = "Report Generator"
        _routines = uv
        _currentRecordIndex = idx
        ' The selection object is built here, before Form1_Load reads its record, modifiers and
        ' card and field names.
        _selectionData = New Selfil(uv, s) ' pass s Structure to Selfil constructor

        previewDlg = New Ixrolia.Univers.UniversPreview

        MyPath = CurDir()
        data_path = _routines.z_data_path
        ' Both paths come from the shared routines object and are used as plain prefixes, so
        ' data_path must already end with a separator for the file names appended below.
        exe_path = _routines.z_exe_path

        'Configure logging on this form
        Global.Ixrolia.My.Application.Log.DefaultFileLogWriter.CustomLocation = data_path + "\Logs"
        ' With a daily schedule the log writer starts a new file each day under data_path\Logs,
        ' using UV134 as the base name.
        Global.Ixrolia.My.Application.Log.DefaultFileLogWriter.LogFileCreationSchedule = Logging.LogFileCreationScheduleOption.Daily
        Global.Ixrolia.My.Application.Log.DefaultFileLogWriter.BaseFileName = "UV134"

        'open Index file U133NXvvv
        _lineSequenceNumber = _routines.z_lsn   'get line sequence number
        ' The three-digit index names the data file, so index 7 opens U133N007 under data_path.
        univers_data_file_id = "U133N" & Format(_currentRecordIndex, "000")
        univers_data_pathfile = data_path & univers_data_file_id

        Dim pathfile As String = data_path & "U133NX" & _routines.z_ver & _routines.z_user
        ' The index file name combines the version and user values from the routines object.
        tblIdx = New TableIndex(pathfile, 82, _lineSequenceNumber)

        If _currentRecordIndex <> 0 Then
            ' Characters 79-80 and 81-82 of the index record supply the data and calc record
            ' limits that stop the reads in Load_Data_Table. When the index is 0 no record is
            ' looked up and the limits keep whatever value they already had.
            univers_index_max_data_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(_currentRecordIndex), 79, 2))
            univers_index_max_calc_rcds = Routines.Convert_String_to_Integer(Mid(tblIdx.indexRec(_currentRecordIndex), 81, 2))
        End If

        'initialize Report Generator data and addition code tables
        Load_Data_Table()
        ' The order matters: the data table needs univers_data_pathfile and the limits above, and
        ' the addition table must be loaded before any Find_Addition_Data lookup.
        Load_Addition_Data_Table()
        ' Reads the option fields through Update_UD_Opt_Items_From_Table and sets the option
        ' controls to match.
        Populate_Options_Info()

        'populate COLLECTION of GFX Header name-values pairs
        Read_GFX001()

        'get indicator if they want a preview
        prc_preview = uv.Get_Univers_Parameter_File(MyPath, "UNIVERS.INI", "PRC_PREVIEW")
        If prc_preview = vbNullString Then
            ' A missing or empty PRC_PREVIEW entry in UNIVERS.INI (looked up under the startup
            ' directory) means preview defaults to on.
            prc_preview = "YES"
        End If

        print_font = uv.Get_Print_Font()


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) Handles MyBase.Load

        ' Works on a copy, so the modifier overlays below do not change _selectionData.selfil_rec
        ' itself.
        temp_selfil_line = _selectionData.selfil_rec

        'Some Selfil Modifiers are not in list box options
        'and must be hard coded to appropriate textboxes or radio buttons
        '#1 Sample Rate
        If _selectionData.selfil_mods.SampleRate < 2 Then
            rb_sample_rate_all.Checked = True
            ' A sample rate of 0 or 1 is treated as every record, and the text box is cleared.
            txt_sample_rate_2_32767.Text = vbNullString
        Else
            rb_sample_rate_2_32767.Checked = True
            txt_sample_rate_2_32767.Text = CStr(_selectionData.selfil_mods.SampleRate)
        End If

        '#2 Chained Selfil Table
        If _selectionData.selfil_mods.ChainedTable = 0 Then
            rb_chain_to_table_none.Checked = True
            txt_chain_to_table_entry.Text = vbNullString
            ' With no chained table, the chain line is a full 305-character record of nulls.
            temp_chain_selfil_line = StrDup(305, Chr(0))
        Else
            rb_chain_to_table_chain.Checked = True
            txt_chain_to_table_entry.Text = CStr(_selectionData.selfil_mods.ChainedTable)
            temp_chain_selfil_line = _selectionData.selfil_chain
        End If

        'modify selfil record with Selfil Modifiers
        Mid(temp_selfil_line, 45, 30) = _selectionData.selfil_mods.LowKeyVal     'Low key value
        ' A Mid assignment replaces characters in place and never changes the string's length, so
        ' each modifier overwrites a fixed field: the key values at 45 and 75, 30 characters each.
        Mid(temp_selfil_line, 75, 30) = _selectionData.selfil_mods.HighKeyVal     'High key value
        Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(_selectionData.selfil_mods.NumbFinds)     'Number of valid finds
        ' The find count at 301 and the key number at 43 are stored as two bytes.
        ' Populate_Selfil_Info reads the count back as low byte + 256 * high byte.
        Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(_selectionData.selfil_mods.KeyNumb)     'key number

        Populate_List_Box1() 'display Parms from current UNI table
        Populate_List_Box3() 'display Calcs from current UNI table
        ' Must run after the overlays above, because it reads the low, high, finds and card-type
        ' fields from temp_selfil_line.
        Populate_Selfil_Info() 'load Selfil info based on parms

        gb_selfil_selection.Text = "Selfil Selection = " & Format(_selectionData.selfil_mods.SelfilTable, "000 ") &
            RTrim(StrConv(Routines.WipeOut(Mid(_selectionData.selfil_rec, 1, 40)), vbProperCase))

        ' The heading shows the first 40 characters of each record in proper case, with trailing
        ' spaces removed.
        gb_report_generator_selection.Text = display_program_name & " Data, Selection = " & Format(_currentRecordIndex, "000 ") &
            RTrim(StrConv(Routines.WipeOut(Mid(tblIdx.indexRec(_currentRecordIndex), 5, 40)), vbProperCase))
    End Sub

    Private Sub Button_Start_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) Handles Button_Start.Click
        ' Passes the preview checkbox state to Process_Start, which produces the report.
        Process_Start(CheckBoxPreview.Checked)
    End Sub

    Public Sub Load_Data_Table()

        'due to bad VB6 coding, if this structure changes, compile max may have to be bumped beyond 999
        Dim read_counter As Integer = 1 'init read counter

        Try
            ' Binary mode with a 48-character buffer reads exactly 48 bytes per FileGet. The
            ' header, data records and calc records follow each other in one file.
            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
            univers_data_first_buffer = Space(48)  'get Header Record of U133Nxxx.DAT 
            FileGet(1, univers_data_first_buffer)

            'initialize data array
            univers_data(0) = Space(48)

            Dim univers_data_in As String

            'get data
            While Not EOF(1) 'When EOF, FileGet will return error (cannot read past end of file)
                _dataIndex = read_counter
                univers_data_in = Space(48)
                FileGet(1, univers_data_in)
                univers_data(_dataIndex) = univers_data_in
                read_counter += 1
                ' The limit is checked after the read, so at least one record is always read. With
                ' a limit of 3, records 1 to 3 are stored, the counter reaches 4, and the loop
                ' stops with max_tables = 3.
                If read_counter > univers_index_max_data_rcds Then Exit While 'don't read in any more
            End While

            'save max tables
            univers_data_max_tables = CShort(read_counter - 1)

            'initialize read counter for calcs
            read_counter = 1 'init read counter

            'get Calculated Report Generator data
            While Not EOF(1) 'When EOF, FileGet will return error (cannot read past end of file)
                ' Calc records come straight after the data records, so this loop must follow the
                ' data loop on the same open file.
                _calcDataIndex = read_counter
                univers_data_in = Space(48)
                FileGet(1, univers_data_in)
                univers_calc_data(_calcDataIndex) = univers_data_in
                read_counter += 1
                If read_counter > univers_index_max_calc_rcds Then Exit While 'don't read in any more
            End While

            'save max tables
            univers_calc_data_max_tables = CShort(read_counter - 1)

            ' Any read error skips this close and goes to the message box, leaving file number 1
            ' open.
            FileClose(1)

        Catch ex As Exception
            MsgBox("Load_Data_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Load_Addition_Data_Table()
        'load contents of addition table
        Try
            univers_addition_file_id = "ADDITION.DAT"

            univers_addition_pathfile = data_path & univers_addition_file_id

            _sourceReader = New StreamReader(univers_addition_pathfile)

            univers_addition_first_buffer = _sourceReader.ReadLine()

            ' The first line is a header of seven two-digit fields at positions 1, 3, ... 13. A
            ' header beginning "0304" gives 3 levels and a code length of 4.
            uda_addition_code_levels = CInt(Mid(univers_addition_first_buffer, 1, 2))
            uda_addition_code_lgth = CInt(Mid(univers_addition_first_buffer, 3, 2))
            uda_user_area_start = CInt(Mid(univers_addition_first_buffer, 5, 2))
            uda_user_area_lgth = CInt(Mid(univers_addition_first_buffer, 7, 2))
            uda_calc_area_start = CInt(Mid(univers_addition_first_buffer, 9, 2))
            uda_calc_area_lgth = CInt(Mid(univers_addition_first_buffer, 11, 2))
            uda_rcd_lgth = CInt(Mid(univers_addition_first_buffer, 13, 2))

            _universAdditionIndex = 0 'initialize index
            While _sourceReader.Peek() >= 0 'load addition data into array
                univers_addition_data(_universAdditionIndex) = _sourceReader.ReadLine
                _universAdditionIndex += 1
                ' The message appears once 200 lines have been stored in slots 0 to 199. Lines
                ' beyond that are not read.
                If _universAdditionIndex > univers_addition_max_compiled Then
                    'due to bad VB6 coding, if this structure changes, compile max may have to be bumped beyond 199
                    MsgBox("Exceeded compiled limit(" & univers_addition_max_compiled & _
                           ") of Addition Data." & Chr(13) & "Processing continues")
                    Exit While 'don't read in any more
                End If
            End While

            ' This is the last filled slot, not a count. Find_Addition_Data loops from 0 up to and
            ' including it.
            univers_addition_max_tables = CShort(_universAdditionIndex - 1) 'max records in addition data array

            _sourceReader.Close()
        Catch ex As Exception
            MsgBox("Load_Addition_Data_Table rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Find_Addition_Data(ByVal addition_code)
        'find addition_code description in Addition_table (could be screaming slow)

        If Mid(addition_code, 1, 1) = " " Or Mid(addition_code, 1, 1) = Chr(0) Then
            ' A code starting with a space or a null is treated as empty and gives a blank result,
            ' two characters shorter than the record length.
            found_addition_info = Space(uda_rcd_lgth - 2)
            Exit Sub
        Else
            For _universAdditionIndex = 0 To univers_addition_max_tables 'find addition_code description
                Dim uadaI = univers_addition_data(_universAdditionIndex)
                ' Only the first uda_addition_code_lgth characters of each record are compared.
                ' With length 4, the record "A123Window" matches code "A123" and yields "Window".
                Dim uadac = Mid(uadaI, 1, uda_addition_code_lgth)
                If uadac = addition_code Then
                    found_addition_info = Mid(uadaI, uda_addition_code_lgth + 1)
                    Exit Sub
                End If
            Next

            ' After a full linear scan with no match, the result is the literal "Unknown".
            found_addition_info = "Unknown"
        End If

        Exit Sub
    End Sub

    Private Sub Read_GFX001()
        ' read GFX001.dat into res_areas collection
        Dim line_nr As Integer

        Try
            line_nr = 0 ' for error diag

            res_areas = New Microsoft.VisualBasic.Collection

            _sourceReader = New StreamReader(data_path & "CAT\GFX001.DAT")

            While _sourceReader.Peek() >= 0 'load data into collection
                line_nr += 1
                ' Each line is split at '=' into key and value, so "AREA1=Kitchen" adds "Kitchen"
                ' under key "AREA1". Trim removes spaces only at the ends of the whole line, not
                ' around the '='.
                Dim area() As String = _sourceReader.ReadLine().Trim().Split("="c)
                ' A duplicate key, or a line without '=', raises an exception that ends loading.
                ' The exception is logged with the line number held in line_nr.
                res_areas.Add(area(1), area(0))
            End While

            _sourceReader.Close()

        Catch ex As Exception
            Global.Ixrolia.My.Application.Log.WriteException(ex, TraceEventType.Error, "Reading GFX001.DAT (line " & line_nr & ")")
        End Try

    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub

    Public Sub Populate_List_Box1()
        'reads from univers_data_table

        ListBox1.BeginUpdate()
        ' The loop variable is the shared field _dataIndex, so the current slot is held on the
        ' form while Update_UD_Items_From_Table runs.
        For _dataIndex = 1 To univers_data_max_compiled
            ' Unfilled array slots are Nothing and compare equal to vbNullString, so listing stops
            ' at the first slot not loaded from the file.
            If univers_data(_dataIndex) = vbNullString Then
                Exit For
            Else
                Update_UD_Items_From_Table()
                ListBox1.Items.Add(" " & Format(_dataIndex, "000") & "  " & Format(ud_start_row, "000") & "  " & Format(ud_start_col, "000") & _
                    "    " & ud_item_type & "  " & ud_data)
            End If
        Next
        ListBox1.EndUpdate()

    End Sub

    Private Sub ListBox1_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles ListBox1.Click
        ' Clearing the selection on every click keeps the list for display only.
        ListBox1.SelectedItem = vbNullString
    End Sub

    Public Sub Populate_List_Box3()
        'Display Calc Report Generator data in List Box 3

        Try

            ListBox3.BeginUpdate()

            Dim calc1 As String
            Dim calc2 As String
            Dim op_code As String
            For _calcDataIndex = 1 To univers_calc_data_max_tables
                Update_UD_Calc_Items_From_Table()
                ' Card type 67 shows the operand as a constant and 84 as a reference to another
                ' calc. Any other value is used, minus one, as an index into the selection's card
                ' and field name arrays.
                If ud_calc_card_type1 = 67 Then
                    calc1 = LSet("Constant=" & ud_calc_constant1.ToString, 31)
                ElseIf ud_calc_card_type1 = 84 Then
                    Find_Calc_Nr(ud_calc_item_nr1)
                    ' Find_Calc_Nr reports 0 when the referenced calc is not found, and the entry
                    ' is then marked "???". Otherwise characters 2-11 of that calc record are
                    ' shown.
                    If found_calc_nr = 0 Then
                        calc1 = LSet("Temp=" & ud_calc_item_nr1.ToString & " ???", 31)
                    Else
                        calc1 = LSet("Temp=" & ud_calc_item_nr1.ToString & " " & Mid(univers_calc_data(found_calc_nr), 2, 10), 31)
                    End If
                Else
                    ' Item numbers count from 1, so item 5 of card type 3 reads field_names(2, 4).
                    calc1 = CStr(ud_calc_card_type1) & "=" & _selectionData.card_names(ud_calc_card_type1 - 1) & "," & _
                        Format(ud_calc_item_nr1, "000") & "=" & _selectionData.field_names(ud_calc_card_type1 - 1, ud_calc_item_nr1 - 1)
                End If

                If ud_calc_card_type2 = 67 Then
                    calc2 = LSet("Constant=" & ud_calc_constant2.ToString, 31)
                ElseIf ud_calc_card_type2 = 84 Then
                    Find_Calc_Nr(ud_calc_item_nr2)
                    If found_calc_nr = 0 Then
                        calc2 = LSet("Temp=" & ud_calc_item_nr2.ToString & " ???", 31)
                    Else
                        calc2 = LSet("Temp=" & ud_calc_item_nr2.ToString & " " & Mid(univers_calc_data(found_calc_nr), 2, 10), 31)
                    End If
                Else
                    calc2 = CStr(ud_calc_card_type2) & "=" & _selectionData.card_names(ud_calc_card_type2 - 1) & "," & _
                        Format(ud_calc_item_nr2, "000") & "=" & _selectionData.field_names(ud_calc_card_type2 - 1, ud_calc_item_nr2 - 1)
                End If

                ' Op codes 1 to 5 map to +, -, *, / and Sum. Any other value is shown as "Unk"
                ' rather than raising an error.
                Select Case ud_calc_op_code
                    Case 1
                        op_code = " + "
                    Case 2
                        op_code = " - "
                    Case 3
                        op_code = " * "
                    Case 4
                        op_code = " / "
                    Case 5
                        op_code = "Sum"
                    Case Else
                        op_code = "Unk"
                End Select

                ListBox3.Items.Add(Format(ud_calc_nr, "000") & " " & _
                                   ud_calc_desc & " " & _
                                   ud_calc_format & " " & _
                                   calc1 & " " & _
                                   op_code & " " & _
                                   calc2 & " " & _
                                   "Rounding Factor=" & ud_calc_round)

            Next

            ListBox3.EndUpdate()

        Catch ex As Exception
            MsgBox("Populate_List_Box3 rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub ListBox3_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles ListBox3.Click
        ListBox3.SelectedItem = vbNullString
    End Sub

    Public Sub Populate_Options_Info()
        'Display current options on user form
        Try

            Update_UD_Opt_Items_From_Table()

            If ud_opt_page_in_corner = 0 Then
                cb_page_in_corner_no.Checked = True
            Else
                cb_page_in_corner_yes.Checked = True
            End If

            Select Case ud_opt_cpi
                Case 10
                    cb_cpi_10.Checked = True
                Case 12
                    cb_cpi_12.Checked = True
                Case 17
                    cb_cpi_17.Checked = True
                Case Else
                    ' Any unexpected characters-per-inch value falls back to 10, just as unknown
                    ' line spacing falls back to 6 below.
                    cb_cpi_10.Checked = True
            End Select

            Select Case ud_opt_lpi
                Case 6
                    cb_lpi_6.Checked = True
                Case 8
                    cb_lpi_8.Checked = True
                Case Else
                    cb_lpi_6.Checked = True
            End Select

            ' Setting a NumericUpDown value outside its Minimum/Maximum raises an exception, which
            ' the handler below turns into a message.
            num_ipp.Value = CDec(ud_opt_ipp)
            num_rpp.Value = CDec(ud_opt_rpp)

            Select Case ud_opt_print_landscape
                Case "N"
                    cb_print_landscape_no.Checked = True
                Case "1"
                    cb_print_landscape_1.Checked = True
                Case "2"
                    cb_print_landscape_2.Checked = True
                Case Else
                    cb_print_landscape_no.Checked = True
            End Select

            Select Case ud_opt_date_in_corner
                Case "N"
                    cb_date_in_corner_no.Checked = True
                Case "Y"
                    cb_date_in_corner_yes.Checked = True
                Case Else
                    cb_date_in_corner_no.Checked = True
            End Select

            Select Case ud_opt_print_duplex
                Case "N"
                    cb_print_duplex_no.Checked = True
                Case "L"
                    cb_print_duplex_l.Checked = True
                Case "S"
                    cb_print_duplex_s.Checked = True
                Case Else
                    cb_print_duplex_no.Checked = True
            End Select

            num_sketch_width.Value = CDec(ud_opt_sketch_width)
            num_sketch_height.Value = CDec(ud_opt_sketch_height)

            Select Case ud_opt_display_sketch_errors
                Case "N"
                    cb_display_sketch_errors_no.Checked = True
                Case "Y"
                    cb_display_sketch_errors_yes.Checked = True
                Case Else
                    cb_display_sketch_errors_no.Checked = True
            End Select

            txt_sketch_lines.Text = CStr(ud_opt_sketch_lines)
            txt_addition_lines.Text = CStr(ud_opt_addition_lines)

            ' Card 0 (none chosen in the Options form, as in a new report) has no name.
            txt_sketch_card.Text = CStr(ud_opt_sketch_card) & " " & If(ud_opt_sketch_card = 0, "", _selectionData.card_names(ud_opt_sketch_card - 1))
            txt_sketch_item.Text = CStr(ud_opt_sketch_item)
            txt_addition_card.Text = CStr(ud_opt_addition_card) & " " & If(ud_opt_addition_card = 0, "", _selectionData.card_names(ud_opt_addition_card - 1))
            txt_addition_item.Text = CStr(ud_opt_addition_item)

        Catch ex As Exception
            MsgBox("Populate_Options_Info rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Populate_Selfil_Info()

        'call Selfil Mainline routines to populate Selfil Info
        Populate_gb_ct() 'enables/disables card type checkboxes w/in Card_Type group box
        Populate_gb_cn() 'enables/disables card items on Add/Remove
        Populate_lb_selfil_access_key()

        'process low, high, rw_flg
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        ' A leading null means no low key was set. Otherwise the text runs up to the first null,
        ' so the 30-character field must contain a null; when it doesn't, InStr returns 0 and Left
        ' gets -1, which raises an exception.
        If Mid(selfil_low_value, 1, 1) = vbNullChar Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = Microsoft.VisualBasic.Left(selfil_low_value, InStr(selfil_low_value, vbNullChar) - 1)
        End If

        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        ' The high key is tested for Chr(255) in its first character instead of a null. Any other
        ' value is cut at the first null, the same way as the low value.
        If Mid(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Microsoft.VisualBasic.Left(selfil_high_value, InStr(selfil_high_value, vbNullChar) - 1)
        End If

        selfil_nr_of_finds = CShort(Asc(Mid(temp_selfil_line, 301, 1)))
        ' The two bytes at 301-302 are little-endian: bytes 44 and 1 give 44 + 256 = 300. A count
        ' of 0 is shown as "All".
        selfil_nr_of_finds += CShort(Asc(Mid(temp_selfil_line, 302, 1))) * 256
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = CStr(selfil_nr_of_finds)
        End If

        ' A byte of 0 at position 303 selects read-only, and any other value selects read/write.
        selfil_read_write_flag = CByte(Asc(Mid(temp_selfil_line, 303, 1)))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If

        Populate_selfil_srch_info()
    End Sub

    Public Sub Populate_gb_ct()
        'checks those card types used in current selfil

        Try
            ' All nine card-type boxes are cleared before the five card-type bytes of the current
            ' line are passed to check_ct.
            cb_ct1.Checked = False
            cb_ct2.Checked = False
            cb_ct3.Checked = False
            cb_ct4.Checked = False
            cb_ct5.Checked = False
            cb_ct6.Checked = False
            cb_ct7.Checked = False
            cb_ct8.Checked = False
            cb_ct9.Checked = False

            ' Positions 105 to 109 hold the five card types of the selection line. Each byte is
            ' kept in selfil_card_type and also passed to check_ct.
            selfil_card_type(0) = CByte(Asc(Mid(temp_selfil_line, 105, 1)))

            Dim iCardType As Integer = Asc(Mid(temp_selfil_line, 105, 1))
            check_ct(iCardType)

            selfil_card_type(1) = CByte(Asc(Mid(temp_selfil_line, 106, 1)))
            iCardType = Asc(Mid(temp_selfil_line, 106, 1))
            check_ct(iCardType)

            selfil_card_type(2) = CByte(Asc(Mid(temp_selfil_line, 107, 1)))
            iCardType = Asc(Mid(temp_selfil_line, 107, 1))
            check_ct(iCardType)

            selfil_card_type(3) = CByte(Asc(Mid(temp_selfil_line, 108, 1)))
            iCardType = Asc(Mid(temp_selfil_line, 108, 1))
            check_ct(iCardType)

            selfil_card_type(4) = CByte(Asc(Mid(temp_selfil_line, 109, 1)))
            iCardType = Asc(Mid(temp_selfil_line, 109, 1))
            check_ct(iCardType)
        Catch ex As Exception
            MsgBox("Populate_gb_ct rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class

End Namespace
