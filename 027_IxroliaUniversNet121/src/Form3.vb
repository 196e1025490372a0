' Shows the records chosen through a Selfil in one of two ways: on screen, 24 lines per press of
' the Yes button in a list box, or on a printer through PrintDocument1. Either way it can end with
' a summary of sums per field. Both paths pull records one at a time with sel.Read, which sets
' EOFile and the processed and total counts that drive ProgressBar1, and both build each record
' into the shared line field through Format_Print_Line. Column headers come from the layout table
' that the constructor loads into a Form2 instance. Printing honours a page range: pages before
' FromPage are laid out without drawing inside the same PrintPage event, and a FromPage of 0 means
' every page.
Option Strict Off
Option Explicit On

Public Class Form3
    Private mainForm As Form1
    Private editorForm As Form2
    ''' <summary>
    ''' Supplies records through Read and field names for the summary; its Close is called when work
    ''' starts, after the last requested page and when the form closes.
    ''' </summary>
    Private sel As Selfil
    ''' <summary>
    ''' Set by every sel.Read; ButtonYes uses it to choose between another screen of records and the
    ''' totals.
    ''' </summary>
    Dim EOFile As Boolean
    Dim b_max_base_rcds As Integer
    Dim b_processed_count As Integer
    Private progress_bar_max_set As Boolean = False
    ''' <summary>
    ''' Rows 0 to 24 fed to ListBoxResults; the fill routines write from row 1, so row 0 stays as
    ''' Clear_Disp_Lines left it.
    ''' </summary>
    Dim disp_line(24) As String
    Private calcStats As Boolean
    Private previewMode As Boolean
    ''' <summary>
    ''' Guards Process_View against reentry, since its DoEvents lets a Yes click arrive while a
    ''' screen is still being read.
    ''' </summary>
    Private viewBusy As Boolean
    Private which_summary_to_print As Integer
    Private which_break_am_i_on As Integer
    ''' <summary>
    ''' Both page counters start at 1 per print job and advance together for each laid-out page;
    ''' print_page_count feeds the footer and the ToPage stop, what_page_am_i_on the range test.
    ''' </summary>
    Dim print_page_count As Integer
    Dim line_count As Integer
    Dim line As String
    Dim set_landscape As Boolean
    Dim what_page_am_i_on = 1
    ''' <summary>
    ''' Result of what_page_to_print; every draw call checks it, so skipped pages use up records
    ''' without output.
    ''' </summary>
    Dim do_i_print_this_page As Boolean = True
    ''' <summary>
    ''' Set once the last record has been read with stats on, so the next PrintPage call draws the
    ''' summary page instead of details.
    ''' </summary>
    Dim time_to_do_final_totals As Boolean
    Private printFont As System.Drawing.Font
    Dim print_font As String
    ''' <summary>
    ''' A 9 by 256 grid that lines up with sel.field_names(i, j); a cell left at Nothing keeps that
    ''' field out of the summary.
    ''' </summary>
    Dim median_sums(8, 255) As Object
    Dim median_count As Integer
    ''' <summary>
    ''' Keeps the caller's objects and options; the Form2 is built only to load the column layout
    ''' table read by the header builders, and the font name is fetched once for printFont.
    ''' </summary>
    Public Sub New(ByVal f As Form1, ByVal s As Selfil, ByVal doStats As Boolean, ByVal preview As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mainForm = f

        editorForm = New Form2(f, False)
        editorForm.Load_Table()

        sel = s
        calcStats = doStats
        previewMode = preview
        print_font = mainForm.rtn.Get_Print_Font

    End Sub

    ''' <summary>
    ''' Showing the form starts the work at once, so preview or the print dialog begins without a
    ''' button press.
    ''' </summary>
    Private Sub Form3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Clear_Disp_Lines()
        Process_Start_Button()
    End Sub

    Private Sub Form3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        sel.Close()
        mainForm.Activate()
    End Sub
    ''' <summary>
    ''' Yes shows the next 24 records; after end of file it shows the totals when stats are on, or
    ''' disables the continue group when they are off.
    ''' </summary>
    Private Sub ButtonYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonYes.Click
        If EOFile = True And calcStats = True Then
            showTotals()
            gb_continue.Enabled = False
            Return
        End If

        Process_View()
        If EOFile = True And calcStats = False Then
            gb_continue.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' No jumps straight to the summary when stats are on, ending the preview early, and otherwise
    ''' closes the form.
    ''' </summary>
    Private Sub ButtonNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNo.Click
        If calcStats Then
            Clear_Disp_Lines()
            Process_Medians()
            Display_Lines()
            gb_continue.Enabled = False
            Button_Quit.Enabled = True
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the summary grid only when stats are on, then either shows the first screen of
    ''' records or sets page counters, orientation and a 7 point font and prints if the dialog is
    ''' accepted.
    ''' </summary>
    Private Sub Process_Start_Button()
        Try
            If calcStats = True Then
                For i = 0 To 8
                    For j = 0 To 255
                        median_sums(i, j) = Nothing
                    Next
                Next
            End If
            median_count = 0
            If previewMode Then
                sel.Close()
                ProgressBar1.Visible = True
                ProgressBar1.Value = 0
                progress_bar_max_set = False
                gb_continue.Enabled = True
                Process_View()
            Else
                line_count = 1
                print_page_count = 1
                what_page_am_i_on = 1
                do_i_print_this_page = True
                PrintDialog1.AllowSomePages = True
                PrintDialog1.ShowHelp = True
                PrintDialog1.Document = PrintDocument1
                PrintDocument1.DocumentName = "Univers"

                If set_landscape = True Then
                    PrintDocument1.DefaultPageSettings.Landscape = True
                Else
                    PrintDocument1.DefaultPageSettings.Landscape = False
                End If
                printFont = New System.Drawing.Font(print_font, 7)
                which_summary_to_print = 0
                which_break_am_i_on = 1

                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    ProgressBar1.Visible = True
                    ProgressBar1.Value = 0
                    progress_bar_max_set = False
                    sel.Close()
                    PrintDocument1.Print()
                    ProgressBar1.Visible = False
                End If
                ' Setting the range back to 0, whether printing ran or was cancelled, restores the
                ' all-pages marker that what_page_to_print and PrintPage test.
                PrintDialog1.PrinterSettings.FromPage = 0
                PrintDialog1.PrinterSettings.ToPage = 0
                PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
            End If
        Catch ex As Exception
            MsgBox("Process_Start_Button rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Called once per physical page. Each pass of the outer loop lays out one logical page:
    ''' headers, then details until the page fills or the records end, then the footer. Pages before
    ''' FromPage go round the loop again without drawing, so only pages in range reach the printer.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim lines_per_page As Single = 0
        Dim y_pos As Single = 0
        Dim count As Integer = 0
        Dim x_pos As Single = 10.0
        Dim top_margin As Single = 50.0
        Dim myPen As New Pen(System.Drawing.Color.Black, 1)
        Try
            Do
                ' The summary page reads no records and ends the job.
                If time_to_do_final_totals = True Then
                    Print_Top_Header(e, y_pos, count, x_pos, top_margin, myPen)
                    Print_Statistical_Summary(e, y_pos, count, x_pos, top_margin, myPen)
                    e.HasMorePages = False
                Else
                    time_to_do_final_totals = False

                    e.HasMorePages = False
                    ' Example: a margin height of 900 and a line height of 12 give 75 lines, so
                    ' details stop once count passes 69, leaving room for the footer rows.
                    lines_per_page = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
                    Print_Top_Header(e, y_pos, count, x_pos, top_margin, myPen)
                    Prep_Name_Headers()
                    y_pos = top_margin + (count * printFont.GetHeight(e.Graphics))
                    'print header 1
                    what_page_to_print()
                    If do_i_print_this_page = True Then
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, x_pos, y_pos, New StringFormat())
                    End If
                    count += 1
                    Prep_Dash_Headers()
                    y_pos = top_margin + (count * printFont.GetHeight(e.Graphics))
                    'print header 2
                    what_page_to_print()
                    If do_i_print_this_page = True Then
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, x_pos, y_pos, New StringFormat())
                    End If
                    count += 1
                    Dim line_cnt As Integer = 0
                    Do
                        EOFile = sel.Read(b_processed_count, b_max_base_rcds)
                        If EOFile = True Then
                            ProgressBar1.Value = ProgressBar1.Maximum
                            ' With stats on, one more page is requested for the summary, but only
                            ' when this page is in range.
                            If calcStats = True Then
                                time_to_do_final_totals = True
                                what_page_to_print()
                                If do_i_print_this_page Then
                                    e.HasMorePages = True
                                End If
                            Else
                                e.HasMorePages = False
                            End If
                            Exit Do
                        End If

                        If progress_bar_max_set = False Then
                            progress_bar_max_set = True
                            ProgressBar1.Maximum = b_max_base_rcds
                        End If
                        If b_processed_count < ProgressBar1.Maximum Then
                            ProgressBar1.Value = b_processed_count
                        End If

                        Format_Print_Line()
                        y_pos = top_margin + (count * printFont.GetHeight(e.Graphics))
                        what_page_to_print()
                        If do_i_print_this_page = True Then
                            e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, x_pos, y_pos, New StringFormat())
                        End If
                        count += 1
                        line_cnt += 1
                        ' Adds a blank row after every five detail lines: count rises by 2 on the
                        ' fifth.
                        If line_cnt > 4 Then
                            count += 1
                            line_cnt = 0
                        End If
                        ' A skipped page leaves HasMorePages False and falls through to the outer
                        ' loop, which lays out the next page in the same call.
                        If count > lines_per_page - 6 Then
                            what_page_to_print()

                            If do_i_print_this_page = False Then
                                Exit Do
                            End If

                            e.HasMorePages = True
                            Exit Do
                        End If
                    Loop
                End If

                ' The footer rule and text go at the last row that fits in the margins.
                count = CInt(Int(e.MarginBounds.Height / printFont.GetHeight(e.Graphics)))
                ' Example: a margin height of 900 and a line height of 12 put the rule at 50 + 75
                ' * 12 = 950, with the footer text one row lower.
                y_pos = top_margin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(myPen, x_pos, y_pos, x_pos + 775, y_pos)
                End If
                count += 1
                ' The footer shows mainForm.ul as three digits, characters 5 to 44 of its index
                ' record, and the page number.
                line = "  " & Format(mainForm.ul, "000") & "  -  " & WipeOut(Mid(mainForm.tblIdx.indexRec(mainForm.ul), 5, 40)) & Space(61) & "Page " & Format(print_page_count, "##")
                y_pos = top_margin + (count * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, x_pos, y_pos, New StringFormat())
                End If

                what_page_am_i_on += 1
                print_page_count = print_page_count + 1
                ProgressBar1.Refresh()
                ProgressBar1.Update()
                ' With no range set, one logical page per event is enough.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Do

                ' Once past the last requested page, printing stops and the source is closed even
                ' if records remain.
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    sel.Close()
                    Exit Do
                End If

                ' Once the counter passes FromPage the next page is in range, so the event ends
                ' and the printer asks for it; otherwise positions reset and the next page is laid
                ' out here without output.
                If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then Exit Do

                lines_per_page = 0
                y_pos = 0
                count = 0
                x_pos = 10.0
                top_margin = 50.0
            Loop
        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        Finally
            myPen.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills rows 1 to 24 with the next records and blanks the rows after the last one read. It
    ''' shows them only if at least one record came back, so a press at end of file leaves the
    ''' previous screen in place.
    ''' </summary>
    Private Sub Process_View()
        Dim line_cnt As Integer = 0
        If viewBusy Then Return
        viewBusy = True

        Try
            Do
                EOFile = sel.Read(b_processed_count, b_max_base_rcds)

                If EOFile = True Then    'exit when eof
                    Exit Do
                End If
                'update the progress bar
                If progress_bar_max_set = False Then
                    progress_bar_max_set = True
                    ProgressBar1.Maximum = b_max_base_rcds
                End If
                If b_processed_count < ProgressBar1.Maximum Then
                    ProgressBar1.Value = b_processed_count
                End If

                'write out detail line
                Format_Print_Line()

                line_cnt += 1
                disp_line(line_cnt) = line

                System.Windows.Forms.Application.DoEvents()

                If line_cnt > 23 Then Exit Do

            Loop
            For i As Integer = line_cnt + 1 To 24
                disp_line(i) = ""
            Next
            If line_cnt > 0 Then Display_Lines()

        Catch ex As Exception
        Finally
            ' Errors are dropped by the empty Catch, and the flag is still cleared here so later
            ' Yes clicks are not locked out.
            viewBusy = False
        End Try
    End Sub

    Private Sub showTotals()

        Clear_Disp_Lines()
        Process_Medians()

        Display_Lines()
        gb_continue.Enabled = False
        Button_Quit.Enabled = True

    End Sub
    ''' <summary>
    ''' Row 1 is a heading and rows 2 to 24 hold one field each, walking the grid in i then j order;
    ''' at most 23 fields fit and the rest are dropped. Each row holds the name left-aligned, then
    ''' the sum and the sum divided by median_count right-aligned, each in 25 characters.
    ''' </summary>
    Private Sub Process_Medians()
        Try
            disp_line(1) = "Item Names" & Space(36) & "Sums" & Space(6) & "Averages (Sums/100)"

            line_count = 2
            For i = 0 To 8
                For j = 0 To 255
                    If Not median_sums(i, j) = Nothing Then
                        disp_line(line_count) = LSet(sel.field_names(i, j), 25) & RSet(Format(CType(median_sums(i, j), Object), "###,###,###,##0.000"), 25) & RSet(Format(CType(median_sums(i, j), Object) / median_count, "###,###,##0.000"), 25)

                        line_count += 1
                        If line_count > 24 Then
                            Return
                        End If
                    End If
                Next j
            Next i
        Catch ex As Exception
            MsgBox("Process_Medians rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Right-aligns temp_field in temp_size characters: "abc" with 5 gives "  abc", while "abcdef"
    ''' with 4 loses its tail to give "abcd".
    ''' </summary>
    Private Function Prep_Size(ByVal temp_field As String, ByVal temp_size As Short) As String
        Try
            'prepare string to be right size
            Dim workL As Integer = Len(temp_field)
            If workL = temp_size Then
                Return temp_field
            End If
            'pad - need to be longer
            Dim workD As Integer = temp_size - workL
            If workD < 1 Then
                Return Mid(temp_field, 1, Len(temp_field) + workD)
            End If 'truncate to proper size
            Return Space(workD) & temp_field    'pad it
        Catch ex As Exception
            MsgBox("Prep_Size rtn failed: " & ex.ToString)
            Return "err"
        End Try
    End Function
    ''' <summary>
    ''' Forces the digits after the decimal point to show. The part before the point is kept, and
    ''' Replace, given a start position, returns the text from the point on with each # turned into
    ''' 0. For example, "#,##0.0#" gives "#,##0" &amp; ".00". A format without a point is only
    ''' right-trimmed.
    ''' </summary>
    Private Function Prep_Format(ByVal temp_data_format As String) As String
        Try
            'Need to remove # and replace with 0
            'General    So long as there are no commas nor decimals this will have no effect
            'Integers   ##,##0    (may not have the 0 on the right)  located at end of string
            'Decimals   #,##0.00   3 locations 1 at front with ,   The decimal point   the last 0
            '#  will show zero as ' '
            '0 will show zero as 0
            'so # is ok but the zeros need to have the 0 added
            'test for the decimal then replace

            Dim pos_of_decimal As Integer = InStr(temp_data_format, ".")
            If pos_of_decimal = 0 Then
                Return RTrim(temp_data_format)
            End If
            Return RTrim(Mid(temp_data_format, 1, pos_of_decimal - 1) & Replace(temp_data_format, "#", "0", pos_of_decimal))


        Catch ex As Exception
            MsgBox("Prep_Format rtn failed: " & ex.ToString)
            Return "err"
        End Try
    End Function


    ''' <summary>
    ''' Builds the column-name header into line from each layout entry: characters 3 to 22 hold the
    ''' name, and the character codes at positions 44 and 46 serve as width and start column. prev_d
    ''' tracks the next free column, and spaces are added only when a column starts to its right, so
    ''' overlapping columns are simply appended. Example: prev_d 1, start 5, width 8 and name
    ''' "Price" give four spaces, "Price", three spaces and a separator, leaving prev_d at 14.
    ''' </summary>
    Private Sub Prep_Name_Headers()
        Try
            line = Nothing
            Dim j As Integer
            Dim y As String
            Dim a As Short
            Dim d As Short
            Dim pre_spaces As Integer
            Dim prev_d As Short = 1
            For j = 1 To editorForm.univers_data_max_tables
                y = WipeOut(Mid(editorForm.univers_data(j), 3, 20))
                a = Asc(Mid(editorForm.univers_data(j), 44, 1))
                d = Asc(Mid(editorForm.univers_data(j), 46, 1))
                If d > prev_d Then
                    pre_spaces = d - prev_d
                    line = line & Space(pre_spaces)
                    prev_d = d
                End If
                line = line & Mid(y, 1, a)
                If Len(y) < a Then
                    pre_spaces = a - Len(y)
                    line = line & Space(pre_spaces)
                End If
                line = line & " "
                prev_d = prev_d + a + 1
            Next j
        Catch ex As Exception
            MsgBox("Prep_Name_Headers rtn failed: " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Walks the layout the same way as Prep_Name_Headers, putting a run of width dashes in place
    ''' of each name so the two header rows line up.
    ''' </summary>
    Private Sub Prep_Dash_Headers()
        Try
            line = Nothing
            Dim j As Integer
            Dim a As Short
            Dim d As Short
            Dim pre_spaces As Integer
            Dim prev_d As Short = 1
            For j = 1 To editorForm.univers_data_max_tables
                a = Asc(Mid(editorForm.univers_data(j), 44, 1))
                d = Asc(Mid(editorForm.univers_data(j), 46, 1))
                If d > prev_d Then
                    pre_spaces = d - prev_d
                    line = line & Space(pre_spaces)
                    prev_d = d
                End If
                line = line & StrDup(a, "-")
                line = line & " "
                prev_d = prev_d + a + 1
            Next j
        Catch ex As Exception
            MsgBox("Prep_Dash_Headers rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A FromPage of 0 means no range, so every page draws; otherwise only pages from FromPage to
    ''' ToPage inclusive do. Example: a range of 3 to 4 skips pages 1, 2 and 5.
    ''' </summary>
    Private Sub what_page_to_print()
        Try
            do_i_print_this_page = True
            If PrintDialog1.PrinterSettings.FromPage = 0 Then Exit Sub
            If PrintDialog1.PrinterSettings.FromPage <= what_page_am_i_on Then
                If PrintDialog1.PrinterSettings.ToPage >= what_page_am_i_on Then
                Else
                    do_i_print_this_page = False
                End If
            Else
                do_i_print_this_page = False
            End If
        Catch ex As Exception
            MsgBox("what_page_to_print rtn failed: {0} " & ex.ToString & " ABORTING")
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Blanks all 25 rows as well as the list.
    ''' </summary>
    Private Sub Clear_Disp_Lines()
        For i = 0 To 24
            disp_line(i) = ""
        Next
        ListBoxResults.Items.Clear()
    End Sub
    ''' <summary>
    ''' Replaces the list with every entry of disp_line, so blank rows show as empty items.
    ''' </summary>
    Private Sub Display_Lines()
        ListBoxResults.Items.Clear()
        ListBoxResults.Items.AddRange(CType(disp_line, Object()))
    End Sub
End Class
