' Reads fixed-position fields from the selection-file line held in temp_selfil_line into form
' controls and search arrays, then runs the report as a print job. Process_Start sets paper size,
' duplex, font and line height, and either prints directly, shows a preview or shows the print
' dialog. The PrintDocument events drive the job: BeginPrint reads the first record and EndPrint
' closes the selection data. PrintPage runs the formatted commands for each record through
' Execute_Commands. The Cmd_ routines append text to the shared Line buffer, which Prep_Line pads
' or cuts to a column, and set page-control flags such as processing_eject_command.
Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports System.runtime.interopservices
Imports System.text

Namespace Univers.Net134
Partial Public Class ReportRuntime
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

    ''' <summary>
    ''' ct is compared late-bound as an Object, so a numeric string also matches. Only values 1 to 9
    ''' check a box, and nothing is ever unchecked here.
    ''' </summary>
    Sub check_ct(ByVal ct As Object)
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


    Sub Populate_gb_cn()
        Try
            ' Asc of the empty string Mid returns for a line shorter than 123 characters throws,
            ' and the Catch reports it.
            selfil_card_nr(0) = Asc(Mid(temp_selfil_line, 123, 1))
            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True
            End If
        Catch ex As Exception
            MsgBox("Populate_gb_cn rtn failed: " & ex.ToString)
        End Try
    End Sub

    Sub Populate_lb_selfil_access_key()

        Try
            ' The key is stored as two bytes, low byte first: codes 2 and 1 at positions 43 and 44
            ' give 2 + 1 * 256 = 258, which falls to Case Else.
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

        Catch ex As Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & ex.ToString)
        End Try

    End Sub

    Sub Populate_selfil_srch_info()

        Try
            ' Reloads the five search slots from temp_selfil_line so the listing reflects the
            ' current line.
            Populate_lb_selfil_srch_criteria()
            Dim search_line As String
            Dim aa As Integer
            ListBox2.Items.Clear() ' Search Criteria listbox control
            ListBox2.BeginUpdate()

            For aa = 0 To 4
                search_line = Nothing
                ' Slots are filled in order, so the first card type of 0 ends the list and any
                ' later slots are ignored.
                If selfil_srch_card_type(aa) = 0 Then Exit For
                ' Card type and item number are 1-based in the file, hence the - 1 when indexing
                ' the name tables; a zero item number would index -1 and throw.
                search_line = Format(selfil_srch_card_type(aa), "0") & " " & _selectionData.card_names(selfil_srch_card_type(aa) - 1) & "  " & Format(selfil_srch_item_nr(aa), "000") & " " & _selectionData.field_names(selfil_srch_card_type(aa) - 1, selfil_srch_item_nr(aa) - 1) & "  "
                Select Case selfil_srch_condition(aa)
                    Case 1
                        search_line = search_line & "=  "
                    Case 2
                        search_line = search_line & "<> "
                    Case 3
                        search_line = search_line & ">  "
                    Case 4
                        search_line = search_line & "<  "
                    Case 5
                        search_line = search_line & ">= "
                    Case 6
                        search_line = search_line & "<= "
                    Case Else
                        search_line = search_line & "   "
                End Select
                search_line = search_line & Routines.WipeOut(selfil_srch_string(aa)) & " "
                ' Only the low three bits select the connector; masked values 3 to 7 append
                ' nothing.
                Select Case selfil_srch_relation(aa) And 7
                    Case 0
                        search_line = search_line & "End"
                    Case 1
                        search_line = search_line & "And"
                    Case 2
                        search_line = search_line & "Or "
                End Select
                ListBox2.Items.Add(search_line)
            Next
            ListBox2.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
        End Try

    End Sub

    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        ' Clearing the selection on every click keeps the list display-only.
        ListBox2.SelectedItem = Nothing
    End Sub

    Sub Populate_lb_selfil_srch_criteria()

        Dim x As Object

        Try
            For x = 0 To 4
                ' Each slot is a 33-character block starting at position 136, so slot 1 starts at
                ' 169. Type, item, condition and relation are single bytes at offsets 0 to 3, and
                ' the 29-character string at offset 4 fills the block exactly.
                selfil_srch_card_type(x) = Asc(Mid(temp_selfil_line, x * 33 + 136, 1))
                selfil_srch_item_nr(x) = Asc(Mid(temp_selfil_line, x * 33 + 137, 1))
                selfil_srch_condition(x) = Asc(Mid(temp_selfil_line, x * 33 + 138, 1))
                selfil_srch_relation(x) = Asc(Mid(temp_selfil_line, x * 33 + 139, 1))
                selfil_srch_string(x) = Mid(temp_selfil_line, x * 33 + 140, 29)
            Next x
        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try

    End Sub

    Public Sub Process_Start(ByVal preview As Boolean)

        doing_preview = preview
        ' PaperSize takes hundredths of an inch, so 850 is 8.5 inches wide and a ud_opt_ipp of 11
        ' gives a height of 1100.
        Dim psize As New System.Drawing.Printing.PaperSize("x", 850, ud_opt_ipp * 100)

        Try
            Me.Hide()
            ProgressBar1.Visible = True
            Button_Start.Enabled = False

            PrintDialog1.AllowSomePages = True
            PrintDialog1.ShowHelp = True

            PrintDialog1.Document = PrintDocument1

            PrintDocument1.DocumentName = "Univers Report Generator"

            ' Any value other than "N" means landscape; both branches apply the same paper size.
            If ud_opt_print_landscape <> "N" Then
                PrintDocument1.DefaultPageSettings.Landscape = True
                PrintDocument1.DefaultPageSettings.PaperSize = psize
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
                PrintDocument1.DefaultPageSettings.PaperSize = psize
            End If
            ' Printers that cannot duplex are forced to Simplex whatever the option says.
            If PrintDocument1.DefaultPageSettings.PrinterSettings.CanDuplex Then
                If ud_opt_print_duplex = "N" Then
                    PrintDocument1.DefaultPageSettings.PrinterSettings.Duplex = Drawing.Printing.Duplex.Simplex
                ElseIf ud_opt_print_duplex = "S" Then
                    PrintDocument1.DefaultPageSettings.PrinterSettings.Duplex = Drawing.Printing.Duplex.Vertical
                Else
                    PrintDocument1.DefaultPageSettings.PrinterSettings.Duplex = Drawing.Printing.Duplex.Horizontal
                End If
            Else
                PrintDocument1.DefaultPageSettings.PrinterSettings.Duplex = Drawing.Printing.Duplex.Simplex
            End If
            ' A cpi option other than 12, 10 or 17 leaves printFont as it was, and GetHeight below
            ' throws if none was set before.
            Select Case ud_opt_cpi
                Case 12
                    printFont = New Font(print_font, 10)
                Case 10
                    printFont = New Font(print_font, 12)
                Case 17
                    printFont = New Font(print_font, 7)
            End Select

            font_height = printFont.GetHeight
            font_width = printFont.Size

            ' The height just measured from the font is replaced here by a fixed line pitch in
            ' page units. With ud_opt_lpi of 8, 12.5 is 100 divided by 8.
            If ud_opt_cpi = 17 And ud_opt_print_landscape <> "N" Then       ' wide format
                font_height = 9.722222
            Else
                If ud_opt_lpi = 8 Then
                    font_height = 12.5      ' 09/08/09
                Else
                    font_height = 16.666668
                End If
            End If
            print_zero_values_mode = True
            ' prc_preview "NO" skips both the preview and the dialog. Otherwise the preview flag
            ' chooses between the preview window and the print dialog.
            If prc_preview = "NO" Then
                PrintDocument1.Print()
            ElseIf doing_preview Then
                previewDlg.Document = PrintDocument1
                previewDlg.Size = New System.Drawing.Size(800, 600)
                previewDlg.Text = "Univers Report Generator"
                previewDlg.ShowDialog(Me)
            Else
                If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    PrintDocument1.Print()
                End If
            End If


            ' Print and ShowDialog both return only after the job or preview ends, so the form
            ' closes after output is finished.
            Me.Close()
        Catch ex As Exception
            MsgBox("Report Generator Process_Start failed: " & ex.ToString)
        End Try

    End Sub

#Region "Print Detail Lines Sub"

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint

        leftMargin = 0
        topMargin = 0
        print_page_count = 1

        what_page_am_i_on = 1 'Initialize page variable to page 1
        do_i_print_this_page = True
        ' If there is no first record, cancelling the job means PrintPage never runs.
        EOFile = _selectionData.Read(b_processed_count, b_max_base_rcds)
        If EOFile Then
            e.Cancel = True
        End If
    End Sub

    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint

        ' Runs after every job, including a preview render, so each run reads from its own
        ' BeginPrint onward.
        _selectionData.Close()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            ' Pages before the dialog's FromPage are worked through inside one call until
            ' what_page_am_i_on passes it. With FromPage 3, the first call runs pages 1 to 3;
            ' later calls run one pass each because the counter is already past 3.
            Do
                yPos = 0
                count = 0
                e.HasMorePages = False
                e.Graphics.TextContrast = 0

                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                ' After an eject the page continues the same record. current_command_seq_nr and
                ' processed_all_commands are left as they were, so Execute_Commands resumes at the
                ' next command and no new header line is built.
                If processing_eject_command Then
                    processing_eject_command = False
                    line_count = 1
                    line = Nothing
                Else
                    If Not progress_bar_max_set Then
                        progress_bar_max_set = True
                        ' The maximum is set once per run, on the first record page.
                        ProgressBar1.Maximum = b_max_base_rcds
                        previewDlg.progressMax = b_max_base_rcds
                    End If
                    ' Value is only set while below the maximum, which keeps it in the
                    ' ProgressBar's range.
                    If b_processed_count < ProgressBar1.Maximum Then
                        ProgressBar1.Value = b_processed_count
                        previewDlg.progressPos = b_processed_count
                    End If
                    ' Lets the form and progress bar repaint during the long print loop.
                    Application.DoEvents()
                    did_one_s_line = False
                    current_command_seq_nr = 1
                    processed_all_commands = False
                    line_count = 1
                    line = Nothing


                    If ud_opt_date_in_corner = "Y" Then 'print today's date at top left of page
                        line = Date.Now().ToString
                    End If
                    ' Right-aligns the page number on a 70, 122, 168 or 200 column line. With no
                    ' date, a 70-column page gets 69 spaces and then "PAGE 1". A date longer than
                    ' the width would give StrDup a negative count, which throws to the Catch.
                    If ud_opt_page_in_corner = 3 Then
                        Dim nbr_cols As Integer
                        nbr_cols = 70
                        If ud_opt_print_landscape = "1" Then nbr_cols = 200
                        If ud_opt_print_landscape = "2" Then nbr_cols = 168
                        If ud_opt_print_landscape = "N" And ud_opt_cpi = 17 Then nbr_cols = 122
                        line = line & StrDup(nbr_cols - Len(line) - 1, " ") & "PAGE " & what_page_am_i_on
                    End If

                    Process_Calc_Formats() 'Calc formats before executing print code

                End If

                '-- Execute formated code
                Do While processed_all_commands = False ' Not all commands processed. Come back and process more
                    ' Execute_Commands gets the event args through an Object variable, and
                    ' whatever it leaves there is assigned back to e.
                    Dim social As Object = e
                    Execute_Commands(sender, social)
                    e = social

                    If user_abort Then GoTo ExitPrintPage         ' Stop print
                    If processing_eject_command Then GoTo LinesPrinted ' Eject command issued, done w/this page
                Loop

                ' All commands processed.  Any more records to process?
                EOFile = _selectionData.Read(b_processed_count, b_max_base_rcds)

                If Not EOFile Then
                    e.HasMorePages = True
                    GoTo LinesPrinted
                End If

' The EOF and abort paths reach here and fall through to LinesPrinted, so the page counters still
' advance.
ExitPrintPage:
                e.HasMorePages = False

LinesPrinted:
                what_page_am_i_on = what_page_am_i_on + 1
                print_page_count = print_page_count + 1


                ' FromPage 0 means no page range was chosen in the dialog.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    'Do nothing
                Else
                    ' print_page_count is already one ahead, so with ToPage 5 the job stops once
                    ' page 5 has been counted.
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        e.HasMorePages = False
                        GoTo ExitPrintPage2
                    End If
                End If

            Loop Until what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage

ExitPrintPage2:
            Exit Sub

        Catch ex As Exception
            MsgBox("Print_Detail rtn failed: " & ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Makes Line exactly col - 1 characters long so the next append starts at column col. With col
    ''' 10, "ABC" is padded with six spaces and "ABCDEFGHIJKL" is cut to "ABCDEFGHI".
    ''' </summary>
    Sub Prep_Line(ByVal col)

        Try
            If Len(Line) > (col - 1) Then
                Line = Mid(Line, 1, col - 1)
            Else
                Dim y As Integer
                y = Len(line)
                Do While y <> col - 1
                    Line = Line & " "
                    y = Len(Line)
                Loop
            End If
        Catch ex As Exception
            MsgBox("Prep_Line rtn failed: " & ex.ToString)
        End Try

    End Sub


#Region "Data Controls and Miscellaneous"

    Sub Cmd_Addition()
        ' Has No Format Control
        '     1    2- 3     10-11     13
        '     I    I- I     I- I      I
        ' nn Bbccccccc Dddddddddm Ynnnnnnnnnnnnnn

        Try
            ' Comparing a string with Nothing is true for an empty string too, so a missing or
            ' empty third buffer skips the command.
            If _selectionData.DBuf(3) = Nothing Then Exit Sub
            Dim which_line As Integer
            ' The two characters at 12 to 13 convert implicitly to a number; non-numeric text
            ' throws to the Catch.
            which_line = Mid(current_command_line, 12, 2)

            If (which_line > 0 And which_line < 16) = False Then
                MsgBox("Invalid Addition Line.  Must be between 1 and 15 inclusive." & vbCr & _
                       "Line # " & Routines.Convert_String_to_Integer(Mid(current_command_line, 1, 2)).ToString & _
                       ". Addition Data = " & Mid(current_command_line, 8) & _
                       vbCr & "Line Skipped.")
                Exit Sub
            End If
            Dim which_part As Integer
            Dim temp_line As String
            which_part = Mid(current_command_line, 14, 1)
            temp_line = Mid(_selectionData.DBuf(3), _selectionData.nf_pos(2, 86 + which_line), _
                            _selectionData.nf_size(2, 86 + which_line))
            If Mid(temp_line, 1, 1) = Chr(0) Then 'addition not on file
                Exit Sub
            Else
                ' Parts 1 to 4 are consecutive codes of uda_addition_code_lgth characters each:
                ' with length 4, part 3 starts at 1 + 4 * 2 = 9. Their text is left in
                ' found_addition_info by Find_Addition_Data before being appended.
                Select Case which_part
                    Case 1
                        Find_Addition_Data(Mid(temp_line, 1, uda_addition_code_lgth))
                    Case 2
                        Find_Addition_Data(Mid(temp_line, 1 + uda_addition_code_lgth, uda_addition_code_lgth))
                    Case 3
                        Find_Addition_Data(Mid(temp_line, 1 + uda_addition_code_lgth * 2, uda_addition_code_lgth))
                    Case 4
                        Find_Addition_Data(Mid(temp_line, 1 + uda_addition_code_lgth * 3, uda_addition_code_lgth))
                    Case 5
                        found_addition_info = Mid(temp_line, uda_user_area_start, uda_user_area_lgth)
                    Case 6
                        found_addition_info = Mid(temp_line, uda_calc_area_start, uda_calc_area_lgth)
                    Case Else
                        found_addition_info = "Unknown Part"
                End Select
                Line = Line & found_addition_info
            End If

        Catch ex As Exception
            MsgBox("Cmd_Addition rtn failed: " & ex.ToString)
        End Try

    End Sub

    Sub Cmd_Constant()
        ' The constant is the text from position 8 on, with trailing spaces removed.
        Line = Line & RTrim(Routines.WipeOut(Mid(current_command_line, 8)))
    End Sub

    Sub Cmd_Data()
        Try
            ' Card number is at positions 15 to 16, item at 23 to 25 and format from 27 on, all
            ' 1-based.
            which_card = Mid(current_command_line, 15, 2)
            which_item = Mid(current_command_line, 23, 3)
            which_format = Mid(current_command_line, 27)
            which_format = RTrim(Routines.WipeOut(which_format))

            ' Date items keep the raw format. Type 5 items use their stored number format unless
            ' the command says "CN" or "CV", and all others pass the command format through
            ' Prep_Format.
            If _selectionData.nf_type(which_card - 1, which_item - 1) <> 1 Then    ' if not Date item, prepare the format
                Select Case _selectionData.nf_type(which_card - 1, which_item - 1)

                    Case 5
                        If which_format = "CN" OrElse which_format = "CV" Then
                            ' leave which_format alone
                        Else
                            which_format = Prep_Format(RTrim(_selectionData.nr_format(_selectionData.nf_format(which_card - 1, which_item - 1))))
                        End If
                    Case Else
                        which_format = Prep_Format(which_format)
                End Select
            End If
            ' print_data_field, produced by Print_Data, holds the formatted value.
            Print_Data()
            If Mid(which_format, 1, 1).ToUpper = "R" Then  'right justify
                If command_row = next_command_row Then
                    Dim diff As Integer
                    ' When the next command is on the same row, only the rightmost characters that
                    ' fit before it are kept. With columns 10 and 20, diff is 11.
                    diff = next_command_col - command_col + 1
                    Line = Line & Microsoft.VisualBasic.Right(print_data_field, diff)
                Else
                    Line = Line & print_data_field
                End If
            Else                                            'left justify
                Line = Line & print_data_field
            End If
        Catch ex As Exception
            MsgBox("Cmd_Data rtn failed: " & ex.ToString)
        End Try

    End Sub
    Sub Cmd_Eject()
        ' PrintPage sees this flag, ends the page and continues the same record on the next page.
        processing_eject_command = True
    End Sub
    Sub Cmd_Field_Name()
        ' Same command layout as Cmd_Data; the field's name is appended instead of its value.
        which_card = Mid(current_command_line, 15, 2)
        which_item = Mid(current_command_line, 23, 3)
        Line = Line & _selectionData.field_names(which_card - 1, which_item - 1)
    End Sub

    Sub Cmd_Addition_Name()

    End Sub


#End Region

#Region "Sketch Data"

    ' Code to properly size the sketchpic to fit in the space provided, without
    ' distorting the sketchpic.

    Sub Cmd_Sketch(ByRef sender As Object, ByRef e As Object) ' Changed to pass sender object from previewdoc

        Try
            ' The sketch starts one column past the current text, converted to hundredths of an
            ' inch. A 29-character Line at 10 cpi gives (30 / 10) * 100 = 300, three inches right
            ' of the margin.
            sketch_x = leftMargin + CInt(((Len(line) + 1) / ud_opt_cpi) * 100)
            sketch_y = topMargin + (count * font_height)

            sketch_width = CInt(ud_opt_sketch_width * 100)
            sketch_height = CInt(ud_opt_sketch_height * 100)

            'What page to Print? Defaults to print current page if page field was blank.
            what_page_to_print()

            ' preload sketch_vectors with possible garbage, clean up in loop
            sketch_vectors = Nothing
            ' zero out the OLD arrays
            Dim cnt As Integer
            ' The four line arrays are cleared up to index 99 so no segment from the previous
            ' record remains.
            For cnt = 0 To 99
                sketch_lines_x1(cnt) = 0.0
                sketch_lines_y1(cnt) = 0.0
                sketch_lines_x2(cnt) = 0.0
                sketch_lines_y2(cnt) = 0.0
            Next
            Dim temp As String
            ' The vector text is ud_opt_sketch_lines consecutive fields starting at
            ' ud_opt_sketch_item. DBuf is indexed by card number while the nf arrays use card - 1.
            For cnt = 1 To ud_opt_sketch_lines
                If _selectionData.DBuf(ud_opt_sketch_card) = Nothing Then
                    Exit Sub
                End If
                temp = Mid(_selectionData.DBuf(ud_opt_sketch_card), _selectionData.nf_pos(ud_opt_sketch_card - 1, ud_opt_sketch_item - 1 + cnt - 1), _selectionData.nf_size(ud_opt_sketch_card - 1, ud_opt_sketch_item - 1 + cnt - 1))
                sketch_vectors = sketch_vectors & RTrim(Routines.WipeOut(temp))
            Next cnt

            ' The placement below uses low_x, low_y, coord_width, coord_height and sketch_scale
            ' after this call.
            Calculate_Scale()

            ' set the START postion for X-axis
            If low_x = 0 Then
                ' Centres the scaled drawing in the box. A width of 400 with coord_width 30 and
                ' scale 0.1 draws 300 wide, leaving 50 on each side.
                sketch_margin_adj_x = (sketch_width - (coord_width * sketch_scale * 100)) / 2
                start_x = sketch_x + sketch_margin_adj_x
            Else
                ' A negative low_x moves the origin right by its share of the drawn width: low_x
                ' -10 with coord_width 30 gives one third, 100 units for a 300-wide drawing.
                low_x_ratio = low_x * -1 / coord_width

                sketch_margin_adj_x = (sketch_width - (coord_width * sketch_scale * 100)) / 2
                start_x = sketch_x + sketch_margin_adj_x + (low_x_ratio * ((coord_width * sketch_scale) * 100))
            End If

            ' set the START postion for Y-axis
            If low_y = 0 Then
                sketch_margin_adj_y = (sketch_height - (coord_height * sketch_scale * 100)) / 2
                ' Page y grows downward, so the Y origin is placed at the bottom of the box, less
                ' the centring margin.
                start_y = sketch_y + sketch_height - (sketch_margin_adj_y)
            Else
                low_y_ratio = low_y * -1 / coord_height

                sketch_margin_adj_y = (sketch_height - (coord_height * sketch_scale * 100)) / 2
                ' A negative low_y raises the origin by its share of the drawn height, in the same
                ' way as for X.
                start_y = sketch_y + sketch_height - (sketch_margin_adj_y) - (low_y_ratio * ((coord_height * sketch_scale) * 100))
            End If
            ' Parse_Sketch_Vectors receives the print sender and event args to draw the sketch.
            Parse_Sketch_Vectors(sender, e)

            Exit Sub

        Catch ex As Exception
            MsgBox("Cmd_Sketch rtn failed: " & ex.ToString)
        End Try

    End Sub


#End Region


End Class
End Namespace
