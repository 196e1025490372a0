' Exports the records picked by a Selfil selection to a file, either delimited or fixed-width. On
' load, a Form2 loads the field-definition table (univers_data). The selection line is patched
' with the Selfil parameters. Lists and controls are then filled to show the selection and the
' export options. The options live as single bytes at positions 44 to 48 of
' editorForm.univers_data_first_buffer, and the control handlers rewrite those bytes. Start runs
' Process_Start_Button, which alternates sel.Read with Export_Data until end of file or
' user_abort; Export_Data opens file number 2 on its first call, and the loop closes it.
Imports System.Security
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Holds its own Form2 and Selfil instances for one export and reads paths, table index and user
''' from the owning Form1.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form

#Region "Public Declarations"
    ''' <summary>
    ''' Owning form; it supplies paths, the table number ul and its index records, and gets
    ''' reactivated on quit.
    ''' </summary>
    Dim form1 As Form1
    ''' <summary>
    ''' Created in the constructor; its univers_data entries define the output fields, and its first
    ''' buffer stores the export options.
    ''' </summary>
    Dim editorForm As Form2
    ''' <summary>
    ''' Record source; Read advances through the selection and DBuf holds each card's raw bytes for
    ''' the current record.
    ''' </summary>
    Dim sel As Selfil

    ''' <summary>
    ''' Result of each sel.Read; True ends the export loop.
    ''' </summary>
    Dim EOFile As Boolean
    ''' <summary>
    ''' Working copy of sel.selfil_rec. Layout used here: 1-40 title, 43-44 key number low byte
    ''' first, 45-74 low value, 75-104 high value, 105-109 card types, 123 card number, five 33-byte
    ''' search entries from 136, 301-302 find count, 303 read/write flag.
    ''' </summary>
    Dim temp_selfil_line As String
    ''' <summary>
    ''' Holds 305 null characters when no chain table is set, otherwise sel.selfil_chain.
    ''' </summary>
    Dim temp_chain_selfil_line As String
    ''' <summary>
    ''' Counts passed to sel.Read on each pass; their values after the call set the progress bar
    ''' maximum and position.
    ''' </summary>
    Dim b_max_base_rcds As Integer
    Dim b_processed_count As Integer
    Dim lsn As Integer
    ''' <summary>
    ''' Set by Quit, by declining to overwrite an existing file, or by an export exception; the loop
    ''' checks it after each read and Button_Start_Click clears it afterwards.
    ''' </summary>
    Dim user_abort As Boolean
    Dim MyPath As String
    Dim data_path As String
    Dim bypass_buffer As String
    Dim printFont As Font

    Dim doing_multi_pages As Boolean
    Dim print_page_count As Integer
    Dim line_count As Integer
    Dim line As String
    Dim return_value As String
    Dim set_landscape As Boolean

    Dim selected_assessed_value As Integer
    Dim selected_sales_price As Integer
    Dim selfil_access_key As Short
    Dim selfil_low_value As String
    Dim selfil_high_value As String
    ''' <summary>
    ''' Card types from positions 105-109 of the selection line.
    ''' </summary>
    Private selfil_card_type(4) As Byte
    ''' <summary>
    ''' Only element 0 is filled, from position 123.
    ''' </summary>
    Private selfil_card_nr(12) As Byte

    ''' <summary>
    ''' Parallel arrays for the five search entries parsed from the selection line; the card types
    ''' are byte values and a card type of 0 ends the list.
    ''' </summary>
    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    Dim selfil_srch_string(4) As String

    ''' <summary>
    ''' Read from positions 301-302, low byte first; 0 is shown as All.
    ''' </summary>
    Dim selfil_nr_of_finds As Short
    Dim selfil_read_write_flag As Byte

    ''' <summary>
    ''' Cleared on each Start so the maximum is taken once, from the count after the first
    ''' successful read.
    ''' </summary>
    Dim progress_bar_max_set As Boolean = False

    ''' <summary>
    ''' Tracks whether file number 2 is open. The first Export_Data call opens it and decides the
    ''' delimiter and header.
    ''' </summary>
    Private export_file_opened As Boolean

    ''' <summary>
    ''' Default export name: "U812N", the table number as three digits, then the user code.
    ''' </summary>
    Private export_data_file_id As String
    Private export_data_path As String
    Private export_data_pathfile As String
    ''' <summary>
    ''' Chosen once when the file is opened and reused for every record line.
    ''' </summary>
    Private export_delimiter As String

    ''' <summary>
    ''' Reads the text box each time, so the value reflects any typing or browsing.
    ''' </summary>
    Public ReadOnly Property Filename() As String
        Get
            Filename = txt_export_pathfile.Text
        End Get

    End Property

#End Region

#Region "Initialization"
    ''' <summary>
    ''' Form2 and Selfil are built before InitializeComponent; the text box must exist before the
    ''' default path is put in it. Example: ul 7 gives a name starting "U812N007" under
    ''' form1.MyPath.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal s As Selfil.SelfilParms)
        MyBase.New()
        form1 = f
        editorForm = New Form2(f, False)
        sel = New Selfil(f.rtn, s)
        InitializeComponent()
        data_path = form1.rtn.z_data_path
        export_data_file_id = "U812N" & Format(form1.ul, "000") & form1.rtn.z_user
        export_data_path = form1.MyPath
        txt_export_pathfile.Text = export_data_path & "\" & export_data_file_id
    End Sub

    ''' <summary>
    ''' Load_Table must run before the list and delimiter set-up, because both read the table and
    ''' its first buffer. The selection line is patched before Populate_Selfil_Info, so the display
    ''' shows the passed parameters rather than the stored record.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            '   Setup the Input Unlock File
            editorForm.univers_data_file_id = "U812N" & Format(form1.ul, "000")
            editorForm.univers_data_pathfile = form1.data_path & editorForm.univers_data_file_id
            editorForm.Load_Table()

            temp_selfil_line = sel.selfil_rec
            ' A rate below 2, such as 0 or 1, means every record.
            If sel.selfil_mods.SampleRate < 2 Then
                rb_sample_rate_all.Checked = True
                txt_sample_rate_2_32767.Text = Nothing
            Else
                rb_sample_rate_2_32767.Checked = True
                txt_sample_rate_2_32767.Text = sel.selfil_mods.SampleRate
            End If
            ' Table 0 means no chain.
            If sel.selfil_mods.ChainedTable = 0 Then
                rb_chain_to_table_none.Checked = True
                txt_chain_to_table_entry.Text = Nothing
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = sel.selfil_mods.ChainedTable
                temp_chain_selfil_line = sel.selfil_chain
            End If

            ' The Mid statement overwrites in place and never changes the string length; a value
            ' shorter than 30 characters replaces only that many characters, leaving the rest as
            ' they were.
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            ' Key number and find count are stored as two bytes; the display routines decode them
            ' low byte first.
            Mid(temp_selfil_line, 43, 2) = Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)
            Mid(temp_selfil_line, 301, 2) = Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)

            Populate_LB_Export_Data()
            Populate_Selfil_Info()

            '   Setup Delimited Area
            Populate_Delimited_Area()

            ' Close is queued with BeginInvoke so it runs after the Load handler returns, instead
            ' of closing the form from inside its own Load event.
            If editorForm.univers_data_in_use_flag Then
                Me.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf Close))
                Exit Sub
            End If

            ' Example: table 5 shows as "005" followed by the first 40 characters of the selection
            ' line in proper case.
            gb_selfil_selection.Text = "Selfil Selection = " & _
            Format(sel.selfil_mods.SelfilTable, "000") & " " & _
            StrConv(Mid(temp_selfil_line, 1, 40), VbStrConv.ProperCase)

            gb_export_data_selection.Text = "Export Data Selection = " & _
            Format(form1.ul, "000") & " " & _
            StrConv(Mid(form1.tblIdx.indexRec(form1.ul), 5, 40), VbStrConv.ProperCase)

            export_file_opened = False

            Button_Start.Focus()

        Catch excpt As Exception
            MsgBox("Form1_Load rtn failed: " & excpt.ToString)
        End Try

    End Sub

    Private Sub Button_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browse.Click

        Dim OpenFileDialog1 As New OpenFileDialog

        Try
            ' Lets the user name a file that does not exist yet.
            OpenFileDialog1.CheckFileExists = False
            If txt_export_pathfile.Text = Nothing Then
                OpenFileDialog1.InitialDirectory = form1.MyPath
            Else
                OpenFileDialog1.InitialDirectory = export_data_path
            End If
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                txt_export_pathfile.Text = OpenFileDialog1.FileName
                ' Remembers the chosen folder so the next browse opens there.
                export_data_path = Path.GetDirectoryName(Filename)
            End If

        Catch excpt As Exception
            MsgBox("Button_Browse rtn failed. Exception : " & excpt.Message)
            user_abort = True
        End Try

    End Sub

#End Region

#Region "Button Start"
    ''' <summary>
    ''' The option controls are disabled while exporting, so the option bytes cannot change between
    ''' records; user_abort is cleared afterwards so the next Start begins fresh.
    ''' </summary>
    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        gb_delimiters.Enabled = False
        lb_text_qualifier.Enabled = False
        cb_include_fieldnames.Enabled = False
        cb_end_of_record.Enabled = False
        Button_Print_Form.Enabled = False
        Button_Start.Enabled = False
        progress_bar_max_set = False
        Process_Start_Button()
        user_abort = False
        gb_delimiters.Enabled = True
        lb_text_qualifier.Enabled = True
        cb_include_fieldnames.Enabled = True
        cb_end_of_record.Enabled = True
        Button_Print_Form.Enabled = True
        Button_Start.Enabled = True
    End Sub

    ''' <summary>
    ''' DoEvents between steps lets a Quit click be handled mid-export. Export_Data runs once per
    ''' record returned before end of file. If the user declines to overwrite an existing file, the
    ''' abort is seen only after the next read.
    ''' </summary>
    Public Sub Process_Start_Button()
        Try
            editorForm.Unload_Table()
            ProgressBar1.Visible = True
            System.Windows.Forms.Application.DoEvents()
            Do
                EOFile = sel.Read(b_processed_count, b_max_base_rcds)

                If user_abort Or EOFile Then Exit Do
                Export_Data()
                System.Windows.Forms.Application.DoEvents()
                If progress_bar_max_set = False Then
                    progress_bar_max_set = True
                    ' Assumes b_max_base_rcds holds the total after the first read.
                    ProgressBar1.Maximum = b_max_base_rcds
                End If
                ' Setting Value above Maximum would throw, so only counts below the maximum are
                ' applied; the bar is filled after the loop.
                If b_processed_count < ProgressBar1.Maximum Then ProgressBar1.Value = b_processed_count
                System.Windows.Forms.Application.DoEvents()
            Loop
            ProgressBar1.Value = ProgressBar1.Maximum
            ' The file is open only if at least one record reached Export_Data and its open step
            ' succeeded.
            If export_file_opened Then
                FileClose(2)
                export_file_opened = False
            End If
            ' sel.Close is called here only on abort.
            If user_abort Then
                sel.Close()
                MsgBox("User Aborted, Export File Incomplete")
            Else
                MsgBox("Export Completed")
            End If
            ProgressBar1.Visible = False
        Catch excpt As Exception
            MsgBox("Process_Start_Button rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds and writes one output line for the current record. On the first call it opens the
    ''' file, picks the delimiter and optionally writes a header. It then walks the table entries
    ''' from 1, formatting each field from sel.DBuf, and writes the line when it reaches the first
    ''' empty entry; a record's line is written only when such an entry is met. Entry layout: byte 1
    ''' card, byte 2 item, 3-22 name, 23-43 format picture, 44-45 size, 46-47 position.
    ''' </summary>
    Public Sub Export_Data()

        Dim rec_cnt As Integer
        Dim face_card As Byte
        Dim back_card As Byte
        Dim title As String
        Dim size As Short
        Dim position As Short
        Dim delim_size As Short
        Dim temp_field As String
        Dim place_field As String
        Dim work_field As String

        Dim Msg As String
        Dim Style As MsgBoxStyle
        Style = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or _
        MsgBoxStyle.DefaultButton2

        Try

            '   Create export data file if not already done
            If export_file_opened = False Then
                export_data_pathfile = txt_export_pathfile.Text
                ' Existing output is deleted only on Yes; No sets user_abort and leaves the file
                ' closed.
                If File.Exists(export_data_pathfile) = True Then
                    Msg = "OK to Delete existing Export output file? "
                    If MsgBox(Msg, Style, "Delete Confirmation") = MsgBoxResult.Yes Then
                        '   User selects Yes to Delete existing file
                        File.Delete(export_data_pathfile)
                    Else
                        '   User Selects No to preserve existing export file.
                        user_abort = True
                        Exit Sub
                    End If
                End If
                ' Binary mode with FilePut writes the strings without added quotes or separators,
                ' so each line holds only what is built here.
                FileOpen(2, export_data_pathfile, OpenMode.Binary)
                export_file_opened = True
                '   Configure Delimiter for Export File
                If Not rb_none.Checked Then
                    ' Delimiter codes at position 46: 1 tab, 2 semicolon, 3 comma, 4 space, 5 the
                    ' character stored at 47; anything else falls back to comma. Code 6 (none) is
                    ' handled by the rb_none branch.
                    Select Case Mid(editorForm.univers_data_first_buffer, 46, 1)
                        Case Chr(1)
                            export_delimiter = Chr(9)
                        Case Chr(2)
                            export_delimiter = ";"
                        Case Chr(3)
                            export_delimiter = ","
                        Case Chr(4)
                            export_delimiter = " "
                        Case Chr(5)
                            export_delimiter = Mid(editorForm.univers_data_first_buffer, 47, 1)
                        Case Else
                            export_delimiter = ","
                    End Select
                    '   Build and format EX File Output Headings
                    If cb_include_fieldnames.Checked Then
                        work_field = Nothing
                        For rec_cnt = 1 To editorForm.ud_max_compiled
                            If editorForm.univers_data(rec_cnt) = Nothing Then
                                ' Every title is followed by a one-character delimiter, so
                                ' dropping the last character removes the trailing one.
                                work_field = Mid(work_field, 1, Len(work_field) - 1) 'delete last delimiter
                                If cb_end_of_record.Checked Then
                                    work_field = work_field & vbCrLf
                                End If
                                FilePut(2, work_field)
                                Exit For
                            End If
                            ' Qualifier index 0 wraps in double quotes, 1 in single quotes, 2
                            ' leaves the name bare; example: Owner Name becomes "Owner Name" with
                            ' index 0.
                            title = Trim(WipeOut(Mid(editorForm.univers_data(rec_cnt), 3, 20)))
                            If lb_text_qualifier.SelectedIndex = 0 Then
                                title = Chr(34) & title & Chr(34)
                            ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                                title = "'" & title & "'"
                            Else
                                title = title
                            End If
                            work_field = work_field & title & export_delimiter
                        Next 'rec_cnt
                    End If
                Else
                    ' Fixed-width output takes no delimiter and no qualifier, so quotes cannot
                    ' shift the columns.
                    export_delimiter = Nothing
                    lb_text_qualifier.SelectedIndex = 2
                End If
            End If

            '   Build and format EX File Output Data
            work_field = Nothing
            temp_field = Nothing

            ' One field per table entry; both card and item are one-based in the entry, while
            ' nf_type, nf_pos and nf_size are indexed from zero, hence the -1.
            For rec_cnt = 1 To editorForm.ud_max_compiled
                If editorForm.univers_data(rec_cnt) = Nothing Then
                    If Not rb_none.Checked Then
                        work_field = Mid(work_field, 1, Len(work_field) - 1) 'delete last delimiter
                    End If
                    If cb_end_of_record.Checked Then
                        work_field = work_field & vbCrLf
                    End If
                    FilePut(2, work_field)
                    Exit For
                End If
                face_card = Asc(Mid(editorForm.univers_data(rec_cnt), 1, 1))
                back_card = Asc(Mid(editorForm.univers_data(rec_cnt), 2, 1))
                title = WipeOut(Mid(editorForm.univers_data(rec_cnt), 23, 21))
                size = Convert_String_to_Integer(Mid(editorForm.univers_data(rec_cnt), 44, 2))
                position = Convert_String_to_Integer(Mid(editorForm.univers_data(rec_cnt), 46, 2))

                ' A card with no data for this record still produces a placeholder, keeping the
                ' column count: text on card 1 gives "0", text on other cards gives 13 zeros, free
                ' text gives an empty string, and numbers give "0".
                If sel.DBuf(face_card) = Nothing Then
                    Select Case sel.nf_type(face_card - 1, back_card - 1)
                        Case 0 'text-general
                            If face_card = 1 Then
                                temp_field = "0"
                            Else
                                temp_field = "0000000000000"
                            End If
                        Case 1 'text-others
                            temp_field = ""
                        Case Else
                            temp_field = "0"
                    End Select
                    If sel.nf_type(face_card - 1, back_card - 1) = 0 Or sel.nf_type(face_card - 1, back_card - 1) = 1 Then
                        If lb_text_qualifier.SelectedIndex = 0 Then
                            temp_field = Chr(34) & temp_field & Chr(34)
                        ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                            temp_field = "'" & temp_field & "'"
                        Else
                            temp_field = temp_field
                        End If
                    End If
                Else

                    Select Case sel.nf_type(face_card - 1, back_card - 1)
                        Case 0
                            If face_card = 1 Then
                                ' Type 0 on card 1 is decoded by GetPPNbr and shaped by the
                                ' picture from Prep_Format.
                                Dim ppn As Double = GetPPNbr(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                                place_field = Prep_Format(title)
                                temp_field = Trim(Format(ppn, place_field))
                                If lb_text_qualifier.SelectedIndex = 0 Then
                                    temp_field = Chr(34) & temp_field & Chr(34)
                                ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                                    temp_field = "'" & temp_field & "'"
                                Else
                                    temp_field = temp_field
                                End If
                            Else
                                ' Type 0 on other cards is a six-byte key turned into 13 digits:
                                ' book (3), page (5), block (2), parcel (3), matching the 13-zero
                                ' placeholder. Example: book byte 12, page 345, parcel byte 7,
                                ' block byte 3 give 0120034503007.
                                Dim key_field As String = Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1))

                                Dim book As String = Format(Asc(Mid(key_field, 1, 1)), "000")
                                Dim page As String = Mid(key_field, 2, 3)
                                page = Format(GetPPNbr(page), "00000")
                                Dim parcel As String = Format(Asc(Mid(key_field, 5, 1)), "000")
                                Dim block As String = Format(Asc(Mid(key_field, 6, 1)), "00")
                                temp_field = book & page & block & parcel
                                If lb_text_qualifier.SelectedIndex = 0 Then
                                    temp_field = Chr(34) & temp_field & Chr(34)
                                ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                                    temp_field = "'" & temp_field & "'"
                                Else
                                    temp_field = temp_field
                                End If
                            End If
                        Case 1
                            ' Free text is cut at its first null character.
                            temp_field = Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1))
                            temp_field = Remove_Nulls(temp_field)
                            If lb_text_qualifier.SelectedIndex = 0 Then
                                temp_field = Chr(34) & temp_field & Chr(34)
                            ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                                temp_field = "'" & temp_field & "'"
                            Else
                                temp_field = temp_field
                            End If
                        Case 2
                            ' Types 2, 3, 4 and 9 are converted to Short, Single, Double and
                            ' Integer respectively, then formatted with the field's picture.
                            delim_size = Convert_String_to_Integer(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                            place_field = (Prep_Format(title))
                            temp_field = Trim(Format(delim_size, place_field))
                        Case 3
                            Dim whole_num As Single = Convert_String_to_Single(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                            place_field = (Prep_Format(title))
                            temp_field = Trim(Format(whole_num, place_field))
                        Case 4
                            Dim db As Double = Convert_String_to_Double(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                            place_field = (Prep_Format(title))
                            temp_field = Trim(Format(db, place_field))
                        Case 5, 7
                            ' Types 5 and 7 export the character code of the field's first byte as
                            ' a number.
                            Dim byte_instead_of_ptr As Byte = Asc(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                            place_field = (Prep_Format(title))
                            temp_field = Trim(Format(byte_instead_of_ptr, place_field))
                        Case 9
                            Dim long_num As Integer = Convert_String_to_True_Integer(Mid(sel.DBuf(face_card), sel.nf_pos(face_card - 1, back_card - 1), sel.nf_size(face_card - 1, back_card - 1)))
                            place_field = (Prep_Format(title))
                            temp_field = Trim(Format(long_num, place_field))
                    End Select
                End If

                If Not rb_none.Checked Then  'with delimiters
                    ' In delimited output real numbers go through Val and Str, which drops leading
                    ' zeros and trailing decimal zeros. Example: "0012.50" becomes "12.5". Trim
                    ' removes the leading space Str puts before a positive number. Thousands commas
                    ' are dropped first, since Val stops at a comma ("1,120.00" would give 1).
                    If sel.nf_type(face_card - 1, back_card - 1) = 3 Or sel.nf_type(face_card - 1, back_card - 1) = 4 Then
                        'remove leading zeros from real numbers
                        temp_field = Trim(Str(Val(Replace(temp_field, ",", ""))))
                    End If
                    ' The trailing delimiter is removed when the empty table entry closes the
                    ' line.
                    work_field = work_field & temp_field & export_delimiter
                Else
                    ' Fixed-width branch: each field is cut to and padded to its size. Text is
                    ' left-aligned with spaces; card-1 keys and numbers are right-aligned with
                    ' zeros.
                    Select Case sel.nf_type(face_card - 1, back_card - 1)
                        Case 0
                            If face_card = 1 Then
                                Dim new_right As String
                                ' Example: size 8 and "1234" give "00001234"; every space is
                                ' replaced, including any inside the value.
                                new_right = RSet(Mid(temp_field, 1, size), size)
                                'replace all spaces with "0"
                                Do
                                    delim_size = InStr(new_right, " ")
                                    If delim_size > 0 Then
                                        Mid(new_right, delim_size) = "0"
                                    End If
                                Loop While delim_size <> 0 'spaces still in field
                                work_field = work_field & new_right 'export RSet field
                            Else
                                work_field = work_field & LSet(Mid(temp_field, 1, size), size)
                            End If
                        Case 1
                            work_field = work_field & LSet(Mid(temp_field, 1, size), size)
                        ' Numbers lose the decimal point, so the decimals are implied by the
                        ' picture. Example: "12.50" with size 6 becomes "1250" and then "001250".
                        Case Else
                            Dim new_val As String
                            'Remove any periods "." and thousands commas inserted by Format function
                            temp_field = Replace(temp_field, ",", "")
                            Do
                                delim_size = InStr(temp_field, ".")
                                If delim_size > 0 Then
                                    ' Joins the text before and after the period; the tail is
                                    ' limited to 255 characters.
                                    temp_field = Mid(temp_field, 1, (delim_size - 1)) & Mid(temp_field, (delim_size + 1), 255)
                                End If
                            Loop While delim_size <> 0
                            ' A negative value keeps its sign in front and zero-fills the digits
                            ' into size minus one. Example: "-3.5" with size 5 becomes "-35" and
                            ' then "-0035".
                            If Mid(temp_field, 1, 1) = "-" Then
                                new_val = RSet(Mid(temp_field, 2, (size - 1)), (size - 1))
                                'replace all spaces with "0"
                                Do
                                    delim_size = InStr(new_val, " ")
                                    If delim_size > 0 Then
                                        Mid(new_val, delim_size) = "0"
                                    End If
                                Loop While delim_size <> 0 'spaces still in field
                                new_val = "-" & new_val
                            Else
                                new_val = RSet(Mid(temp_field, 1, size), size)
                                'replace all spaces with "0"
                                Do
                                    delim_size = InStr(new_val, " ")
                                    If delim_size > 0 Then
                                        Mid(new_val, delim_size) = "0"
                                    End If
                                Loop While delim_size <> 0 'spaces still in field
                            End If
                            work_field = work_field & new_val 'export RSet field
                    End Select
                End If
            Next rec_cnt


        Catch excpt As Exception
            MsgBox("Export_Data rtn failed: " & excpt.ToString)
            ' Stops the export loop after the error message.
            user_abort = True
        End Try

    End Sub
    ''' <summary>
    ''' Returns the text before the first null character; appending a null guarantees InStr finds
    ''' one, so a string without nulls comes back whole. Example: "AB", null, "C" gives "AB";
    ''' Nothing gives "".
    ''' </summary>
    Public Function Remove_Nulls(ByVal input_string As String) As String

        If input_string = Nothing Then
            input_string = ""
        Else
            input_string = Mid(input_string, 1, InStr(input_string & vbNullChar, vbNullChar) - 1)
        End If
        Remove_Nulls = input_string

    End Function

    ''' <summary>
    ''' Left-pads with spaces to temp_size; example "42" with 5 gives "   42". Longer input is
    ''' returned unchanged.
    ''' </summary>
    Public Function Prep_Size(ByVal temp_field As String, ByVal temp_size As Short) As String

        Try
            Dim hld_size As Integer = Len(temp_field)

            If hld_size >= temp_size Then
                Return temp_field
            End If

            Return Space(temp_size - hld_size) & temp_field

        Catch excpt As Exception
            MsgBox("Prep_Size rtn failed: " & excpt.ToString)
            Return "err"
        End Try

    End Function

    ''' <summary>
    ''' Turns a field's picture into a Format pattern by forcing zeros. If there is a period, every
    ''' character after the rightmost period and the one before it become 0. Example: "#,###.##"
    ''' becomes "#,##0.00". Without a period only the last character changes; "###" becomes "##0".
    ''' </summary>
    Public Function Prep_Format(ByVal print_temp_format) As Object

        Try
            Dim fmt_cnt As Integer
            Dim fmt_hld As String

            print_temp_format = RTrim(print_temp_format)

            If InStr(print_temp_format, ".") > 0 Then 'decimal entered in format
                fmt_cnt = Len(print_temp_format)
                Do
                    If Mid(print_temp_format, fmt_cnt, 1) = "." Then
                        ' A period in the first position has nothing before it to replace.
                        If fmt_cnt <= 1 Then
                            Exit Do
                        End If
                        fmt_hld = print_temp_format
                        Mid(fmt_hld, fmt_cnt - 1, 2) = "0."
                        print_temp_format = fmt_hld
                        Exit Do
                    Else
                        fmt_hld = print_temp_format
                        Mid(fmt_hld, fmt_cnt, 1) = "0"
                        print_temp_format = fmt_hld
                    End If
                    fmt_cnt = fmt_cnt - 1
                Loop
            Else  'no decimal entered in format
                fmt_hld = print_temp_format
                Mid(fmt_hld, Len(print_temp_format), 1) = "0"
                print_temp_format = fmt_hld
            End If
            Return print_temp_format

        Catch excpt As Exception
            ' An empty picture fails the Mid statement at position 0 and ends up here.
            MsgBox("Prep_Format rtn failed: " & excpt.ToString)
            Return "err"
        End Try

    End Function

    ''' <summary>
    ''' A visible progress bar means an export is running. No returns and lets it continue. Yes sets
    ''' user_abort and then the form reactivates Form1 and closes.
    ''' </summary>
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Try
            If ProgressBar1.Visible Then
                If MsgBox("Do you really want to quit?", MsgBoxStyle.YesNo, "Export in Progress") = vbYes Then
                    user_abort = True
                Else 'resume Process
                    Exit Sub
                End If
            End If
            form1.Activate()
            form1.Populate_List_Box()
            Me.Close()
        Catch excpt As Exception
            MsgBox("Button_Quit rtn failed: " & excpt.ToString)
        End Try

    End Sub

#Region "Populate Menus"

    ''' <summary>
    ''' Lists each non-empty table entry: card as two digits, item as three, name in proper case,
    ''' picture, size and start position. Empty entries are skipped here, while Export_Data stops at
    ''' the first one. The loop uses Form2's own ud, size and position fields, so they hold the last
    ''' listed entry's values afterwards.
    ''' </summary>
    Public Sub Populate_LB_Export_Data()

        Try
            ListBox1.BeginUpdate()
            With editorForm
                For .ud = 1 To .ud_max_compiled
                    If .univers_data(.ud) <> Nothing Then
                        .ud_data_field_size = Convert_String_to_Integer(Mid(.univers_data(.ud), 44, 2))
                        .ud_data_starting_pos = Convert_String_to_Integer(Mid(.univers_data(.ud), 46, 2))
                        ListBox1.Items.Add(" " & Format(Asc(Mid(.univers_data(.ud), 1, 1)), "00") & "  " & Format(Asc(Mid(.univers_data(.ud), 2, 1)), "000") & "  " & StrConv(WipeOut(Mid(.univers_data(.ud), 3, 20)), VbStrConv.ProperCase) & " " & WipeOut(Mid(.univers_data(.ud), 23, 21)) & "  " & Format(.ud_data_field_size, "00") & "  " & Format(.ud_data_starting_pos, "0000"))
                    End If
                Next
            End With
            ListBox1.EndUpdate()

        Catch excpt As Exception
            MsgBox("Populate_List_Box rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the option controls from positions 44-48 of the first buffer: 44 field names (1 yes),
    ''' 45 end of record (1 yes), 46 delimiter code, 47 other delimiter character, 48 qualifier. A
    ''' space means unset and gets a default written back: no names, CRLF on, comma, double quote.
    ''' Changing a control here also raises its handler, which writes the same byte again.
    ''' </summary>
    Public Sub Populate_Delimited_Area()

        Try
            If Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(32) Then
                Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(2)
                cb_include_fieldnames.Checked = False
            ElseIf Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(1) Then
                cb_include_fieldnames.Checked = True
            Else
                cb_include_fieldnames.Checked = False
            End If
            If Mid(editorForm.univers_data_first_buffer, 45, 1) = Chr(32) Then
                Mid(editorForm.univers_data_first_buffer, 45, 1) = Chr(1)
                cb_end_of_record.Checked = True
            ElseIf Mid(editorForm.univers_data_first_buffer, 45, 1) = Chr(1) Then
                cb_end_of_record.Checked = True
            Else
                cb_end_of_record.Checked = False
            End If

            If (Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(32)) Then
                Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(3)
                rb_comma.Checked = True
            Else
                Select Case Mid(editorForm.univers_data_first_buffer, 46, 1)
                    Case Chr(1)
                        rb_tab.Checked = True
                    Case Chr(2)
                        rb_semicolon.Checked = True
                    Case Chr(3)
                        rb_comma.Checked = True
                    Case Chr(4)
                        rb_space.Checked = True
                    Case Chr(5)
                        rb_other.Checked = True
                        ' Setting the value raises num_other_ValueChanged, which also stores the
                        ' character at 47 and checks rb_other.
                        num_other.Value = Asc(Mid(editorForm.univers_data_first_buffer, 47, 1))
                    Case Chr(6)
                        rb_none.Checked = True
                    Case Else
                        rb_comma.Checked = True
                        Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(3)
                End Select
            End If

            If (Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(32)) Then
                Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(1)
                lb_text_qualifier.SelectedIndex = 0
            Else
                Select Case Mid(editorForm.univers_data_first_buffer, 48, 1)
                    Case Chr(1)
                        lb_text_qualifier.SelectedIndex = 0
                    Case Chr(2)
                        lb_text_qualifier.SelectedIndex = 1
                    Case Chr(3)
                        lb_text_qualifier.SelectedIndex = 2
                    ' Unknown qualifier codes fall back to double quote and are rewritten as code
                    ' 1.
                    Case Else
                        lb_text_qualifier.SelectedIndex = 0
                        Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(1)
                End Select
            End If

        Catch excpt As Exception
            MsgBox("Populate_Delimited_Area rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the selection keeps the field list display-only.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ListBox1.SelectedItem = Nothing
    End Sub

    ''' <summary>
    ''' A low value starting with a null shows as Low Value and a high value starting with character
    ''' 255 shows as High Value. Otherwise the text up to the first null is shown.
    ''' </summary>
    Public Sub Populate_Selfil_Info()
        Populate_gb_ct()
        Populate_gb_cn()
        Populate_lb_selfil_access_key()

        '   Selected Values before SRCH conditions
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        If Mid(selfil_low_value, 1, 1) = vbNullChar Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = Strings.Left(selfil_low_value, InStr(selfil_low_value & vbNullChar, vbNullChar) - 1)
        End If

        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        If Mid(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Strings.Left(selfil_high_value, InStr(selfil_high_value & vbNullChar, vbNullChar) - 1)
        End If

        ' Low byte first: bytes 44 and 1 give 44 + 256 = 300 finds.
        selfil_nr_of_finds = Asc(Mid(temp_selfil_line, 301, 1))
        selfil_nr_of_finds += (Asc(Mid(temp_selfil_line, 302, 1)) * 256)
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = selfil_nr_of_finds
        End If

        selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If
        Populate_selfil_srch_info()
    End Sub

    ''' <summary>
    ''' Clears all nine boxes, then ticks the box matching each of bytes 105-109. Values of 0 or
    ''' above 9 tick nothing, and repeated values tick the same box.
    ''' </summary>
    Public Sub Populate_gb_ct()

        Try
            cb_ct1.Checked = False
            cb_ct2.Checked = False
            cb_ct3.Checked = False
            cb_ct4.Checked = False
            cb_ct5.Checked = False
            cb_ct6.Checked = False
            cb_ct7.Checked = False
            cb_ct8.Checked = False
            cb_ct9.Checked = False
            selfil_card_type(0) = Asc(Mid(temp_selfil_line, 105, 1))
            Dim ct As Integer = Asc(Mid(temp_selfil_line, 105, 1))
            check_ct(ct)
            selfil_card_type(1) = Asc(Mid(temp_selfil_line, 106, 1))
            ct = Asc(Mid(temp_selfil_line, 106, 1))
            check_ct(ct)
            selfil_card_type(2) = Asc(Mid(temp_selfil_line, 107, 1))
            ct = Asc(Mid(temp_selfil_line, 107, 1))
            check_ct(ct)
            selfil_card_type(3) = Asc(Mid(temp_selfil_line, 108, 1))
            ct = Asc(Mid(temp_selfil_line, 108, 1))
            check_ct(ct)
            selfil_card_type(4) = Asc(Mid(temp_selfil_line, 109, 1))
            ct = Asc(Mid(temp_selfil_line, 109, 1))
            check_ct(ct)
        Catch e As Exception
            MsgBox("Populate_gb_ct rtn failed: " & e.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Ticks the box for a card type from 1 to 9; other values change nothing.
    ''' </summary>
    Public Sub check_ct(ByVal ct)

        If ct = 1 Then cb_ct1.Checked = True
        If ct = 2 Then cb_ct2.Checked = True
        If ct = 3 Then cb_ct3.Checked = True
        If ct = 4 Then cb_ct4.Checked = True
        If ct = 5 Then cb_ct5.Checked = True
        If ct = 6 Then cb_ct6.Checked = True
        If ct = 7 Then cb_ct7.Checked = True
        If ct = 8 Then cb_ct8.Checked = True
        If ct = 9 Then cb_ct9.Checked = True

    End Sub

    ''' <summary>
    ''' Only the first card number byte is checked; 0 means all cards.
    ''' </summary>
    Public Sub Populate_gb_cn()
        Try
            selfil_card_nr(0) = Asc(Mid(temp_selfil_line, 123, 1))

            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True
            End If

        Catch e As Exception
            MsgBox("Populate_gb_cn rtn failed: " & e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selection's access key number with its label.
    ''' </summary>
    Public Sub Populate_lb_selfil_access_key()

        Try
            ' The key number is the two bytes at 43, low byte first. Values 9 and up all show
            ' as static.
            selfil_access_key = Asc(Mid(temp_selfil_line, 43, 1)) + Asc(Mid(temp_selfil_line, 44, 1)) * 256
            Select Case selfil_access_key
                Case 0
                    txt_selfil_access_key.Text = "0=Unknown"
                Case 1
                    txt_selfil_access_key.Text = "1 P.P.N"
                Case 2
                    txt_selfil_access_key.Text = "2 Parcel ID"
                Case 3
                    txt_selfil_access_key.Text = "3 Owners Name 1"
                Case 4
                    txt_selfil_access_key.Text = "4 Routing No"
                Case 5
                    txt_selfil_access_key.Text = "5 Map/Block/Lot #"
                Case 6
                    txt_selfil_access_key.Text = "6 Sort Property Loc"
                Case 7
                    txt_selfil_access_key.Text = "7 Side/Card No"
                Case 8
                    txt_selfil_access_key.Text = "8 GIS Plan Code"
                Case Else
                    txt_selfil_access_key.Text = "9-999 Static"
            End Select
        Catch e As Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & e.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lists up to five search entries and stops at the first with card type 0. Each row shows card
    ''' type and name, item number and field name, operator, search string and relation. Card and
    ''' item are one-based, while the name tables are indexed from zero.
    ''' </summary>
    Public Sub Populate_selfil_srch_info()

        Try

            Populate_lb_selfil_srch_criteria()

            ListBox2.Items.Clear()
            ListBox2.BeginUpdate()
            Dim temp_srch_line As String
            Dim loopcnt As Integer

            For loopcnt = 0 To 4
                temp_srch_line = Nothing
                If selfil_srch_card_type(loopcnt) = 0 Then
                    Exit For
                End If
                temp_srch_line = Format(selfil_srch_card_type(loopcnt), "0") & " " & sel.card_names(selfil_srch_card_type(loopcnt) - 1) & "  " & Format(selfil_srch_item_nr(loopcnt), "000") & " " & sel.field_names(selfil_srch_card_type(loopcnt) - 1, selfil_srch_item_nr(loopcnt) - 1) & "  "
                ' Condition codes 1 to 6 map to =, <>, >, <, >=, <=; other codes leave three
                ' blanks.
                Select Case selfil_srch_condition(loopcnt)
                    Case 1
                        temp_srch_line = temp_srch_line & "=  "
                    Case 2
                        temp_srch_line = temp_srch_line & "<> "
                    Case 3
                        temp_srch_line = temp_srch_line & ">  "
                    Case 4
                        temp_srch_line = temp_srch_line & "<  "
                    Case 5
                        temp_srch_line = temp_srch_line & ">= "
                    Case 6
                        temp_srch_line = temp_srch_line & "<= "
                    Case Else
                        temp_srch_line = temp_srch_line & "   "
                End Select
                temp_srch_line = temp_srch_line & WipeOut(selfil_srch_string(loopcnt)) & " "
                ' Only the low three bits count for the relation: 0 End, 1 And, 2 Or. Other values
                ' add nothing.
                Select Case selfil_srch_relation(loopcnt) And 7
                    Case 0  'end
                        temp_srch_line = temp_srch_line & "End"
                    Case 1 'and
                        temp_srch_line = temp_srch_line & "And"
                    Case 2
                        temp_srch_line = temp_srch_line & "Or "

                End Select
                ListBox2.Items.Add(temp_srch_line)
            Next
            ListBox2.EndUpdate()

        Catch excpt As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & excpt.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each entry is 33 bytes from position 136: card type, item number, condition, relation and a
    ''' 29-character string. Example: the second entry starts at 136 + 33 = 169.
    ''' </summary>
    Public Sub Populate_lb_selfil_srch_criteria()

        Try
            Dim loopcnt As Integer
            For loopcnt = 0 To 4
                selfil_srch_card_type(loopcnt) = Asc(Mid(temp_selfil_line, (loopcnt * 33) + 136, 1))
                selfil_srch_item_nr(loopcnt) = Asc(Mid(temp_selfil_line, (loopcnt * 33) + 137, 1))
                selfil_srch_condition(loopcnt) = Asc(Mid(temp_selfil_line, (loopcnt * 33) + 138, 1))
                selfil_srch_relation(loopcnt) = Asc(Mid(temp_selfil_line, (loopcnt * 33) + 139, 1))
                selfil_srch_string(loopcnt) = Mid(temp_selfil_line, (loopcnt * 33) + 140, 29)
            Next
        Catch excpt As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & excpt.ToString)
        End Try

    End Sub

    Private Sub Button_Print_Form_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Print_Form.Click

    End Sub

#End Region

#Region "Handle Radio Buttons and Checkbox changes"

    ''' <summary>
    ''' Stores delimiter code 1 (tab) at position 46; Export_Data reads it when the file is opened.
    ''' </summary>
    Private Sub rb_tab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_tab.CheckedChanged
        Try
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(1)
        Catch excpt As Exception
            MsgBox("rb_tab_CheckedChanged rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores delimiter code 2 (semicolon).
    ''' </summary>
    Private Sub rb_semicolon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_semicolon.CheckedChanged
        Try
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(2)
        Catch excpt As Exception
            MsgBox("rb_semicolon_CheckedChanged rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The Mid statement needs a buffer reaching position 46, so nothing is written while the
    ''' buffer is empty.
    ''' </summary>
    Private Sub rb_comma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_comma.CheckedChanged
        Try
            If editorForm.univers_data_first_buffer = Nothing Then Exit Sub
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(3)
        Catch excpt As Exception
            MsgBox("rb_comma_CheckedChanged rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores delimiter code 4 (space).
    ''' </summary>
    Private Sub rb_space_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_space.CheckedChanged
        Try
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(4)
        Catch excpt As Exception
            MsgBox("rb_space_CheckedChanged rtn failed: " & excpt.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores code 5; the character itself is kept at 47 by num_other_ValueChanged.
    ''' </summary>
    Private Sub rb_other_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_other.CheckedChanged
        Try
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(5)
        Catch excpt As Exception
            MsgBox("rb_other_CheckedChanged rtn failed: " & excpt.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' No delimiter means fixed-width output: it stores code 6, forces the qualifier to none (code
    ''' 3 at 48) and turns off field names (code 2 at 44). Changing those controls also raises their
    ''' own handlers.
    ''' </summary>
    Private Sub rb_none_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_none.CheckedChanged
        Try
            Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(6)
            lb_text_qualifier.SelectedIndex = 2
            Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(3)
            cb_include_fieldnames.Checked = False
            Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(2)
        Catch excpt As Exception
            MsgBox("rb_none_CheckedChanged rtn failed: " & excpt.ToString)
        End Try

    End Sub

    Private Sub num_other_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_other.ValueChanged

        Try
            ' And binds tighter than Or, so the check rejects a double quote (34) with the
            ' double-quote qualifier and a single quote (39) with the single-quote qualifier.
            ' Either case resets the value to a space (32).
            If num_other.Value = 34 And lb_text_qualifier.SelectedIndex = 0 Or num_other.Value = 39 And lb_text_qualifier.SelectedIndex = 1 Then
                num_other.Value = 32
                MessageBox.Show("The delimiter value cannot be the same as the Text Qualifier value. It has been reset to a space character.", "Delimiter Value Check", MessageBoxButtons.OK)
            End If
            Mid(editorForm.univers_data_first_buffer, 47, 1) = Chr(num_other.Value)
            rb_other.Checked = True
        Catch excpt As Exception
            MsgBox("num_other_CheckedChanged rtn failed: " & excpt.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' With delimiter code 6 the qualifier is forced to none. The index is stored as 1, 2 or 3 at
    ''' position 48 for indexes 0, 1 and 2.
    ''' </summary>
    Private Sub lb_text_qualifier_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lb_text_qualifier.SelectedIndexChanged

        Try
            If Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(6) Then
                lb_text_qualifier.SelectedIndex = 2
            End If
            If lb_text_qualifier.SelectedIndex = 2 Then
                Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(3)
            ElseIf lb_text_qualifier.SelectedIndex = 1 Then
                Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(2)
            Else
                Mid(editorForm.univers_data_first_buffer, 48, 1) = Chr(1)
            End If
        Catch excpt As Exception
            MsgBox("lb_text_qualifier_SelectedIndexChanged rtn failed: " & excpt.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Field names are not allowed with delimiter code 6; position 44 gets 1 when checked and 2
    ''' otherwise.
    ''' </summary>
    Private Sub cb_include_fieldnames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_include_fieldnames.CheckedChanged, cb_include_fieldnames.CheckedChanged

        Try
            If editorForm.univers_data_first_buffer = Nothing Then Exit Sub
            If Mid(editorForm.univers_data_first_buffer, 46, 1) = Chr(6) Then
                cb_include_fieldnames.Checked = False
            End If
            If cb_include_fieldnames.Checked Then
                Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(1)
            Else
                Mid(editorForm.univers_data_first_buffer, 44, 1) = Chr(2)
            End If
        Catch excpt As Exception
            MsgBox("cb_include_fieldnames_CheckedChanged rtn failed: " & excpt.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Position 45 gets 1 to end each line with CRLF and 2 to omit it.
    ''' </summary>
    Private Sub cb_end_of_record_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cb_end_of_record.CheckedChanged

        Try
            If editorForm.univers_data_first_buffer = Nothing Then Exit Sub
            If cb_end_of_record.Checked Then
                Mid(editorForm.univers_data_first_buffer, 45, 1) = Chr(1)
            Else
                Mid(editorForm.univers_data_first_buffer, 45, 1) = Chr(2)
            End If
        Catch excpt As Exception
            MsgBox("cb_end_of_record_CheckedChanged rtn failed: " & excpt.ToString)
        End Try

    End Sub

#End Region

#End Region


End Class
