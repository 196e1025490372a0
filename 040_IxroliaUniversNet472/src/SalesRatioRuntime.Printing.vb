' Drives the sales ratio report on this form. Load_Table claims a shared table file by writing the
' station number into its lock slot, then reads the table titles, and the Start button checks the
' two chosen fields, creates three per-station work files and either previews or prints
' PrintDocument1. The print events share form-level state: BeginPrint zeroes the totals and
' recreates the work files, and each PrintPage call reads records from sel, formats each one
' through Format_Print_Line and draws it. Once the records run out, PrintPage switches to summary
' pages. Format_Print_Line builds one text line from the card definitions and, for the ratio
' column, adds to the running totals and appends to work files 13 and 16.
Option Strict Off
Option Explicit On


Partial Public Class SalesRatioRuntime
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Claims the table file for this station, then fills sales_ratio_line, indexed by table
    ''' number, with each table's title. On a lock conflict it shows a message, sets
    ''' sales_ratio_in_use_flag and returns without reading, so callers need to check that flag. An
    ''' exception, such as a table number that CInt cannot convert, closes channel 1 and is reported
    ''' in a message rather than raised.
    ''' </summary>
    Public Sub Load_Table()

        ' Counts records read, so a table count of 3 reads at most 3 records even if the file
        ' holds more.
        Dim i As Integer = 1

        Try

            FileOpen(1, sales_ratio_pathfile, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.Shared)

            ' The lock slot at the start of the file holds zero when the file is free, or the
            ' station number of the holder.
            FileGet(1, sales_ratio_index_lock)
            If sales_ratio_index_lock = 0 Then
                ' Seeking back to byte 1 makes the station number overwrite the lock value just
                ' read rather than the bytes after it.
                Seek(1, 1)
                sales_ratio_index_lock = lsn
                FilePut(1, sales_ratio_index_lock)
                ' Closing, reopening and rereading the slot checks that this station's write is
                ' the one now in the file; if another station wrote in between, the value read
                ' back differs from lsn.
                FileClose(1)
                FileOpen(1, sales_ratio_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
                FileGet(1, sales_ratio_index_lock)
                ' Another station's number here means that station won the claim, so the load
                ' gives up with the in-use flag set.
                If sales_ratio_index_lock <> lsn Then
                    FileClose(1)
                    MsgBox("Cant lock Sales Ratio file.  In use by " & sales_ratio_index_lock & ".  Cannot proceed.",
                           MsgBoxStyle.Critical, "File in use")
                    sales_ratio_in_use_flag = True
                    Exit Sub
                End If
            Else
                ' A nonzero lock on the first read means another holder is recorded, and the slot
                ' is left unchanged.
                FileClose(1)
                MsgBox("Sales Ratio File in use by station nr " & sales_ratio_index_lock & ".  Cannot proceed until user has closed file.",
                      MsgBoxStyle.Critical, "File in use")
                sales_ratio_in_use_flag = True
                Exit Sub
            End If

            ' After a successful claim, the read position sits just past the lock slot, so the
            ' header continues with the table count and then a 43-character block.
            FileGet(1, sales_ratio_max_tables)
            'but the record length is held in the first card

            sales_ratio_first_buffer = Space(43)
            ' Space(43) presizes the string, and its length sets how many characters this FileGet
            ' consumes.
            FileGet(1, sales_ratio_first_buffer, RecordNumber:=-1, StringIsFixedLength:=False)
            ' Entry 0 is set to blanks; the loop fills other entries by the number read from each
            ' record, not by record position.
            sales_ratio_line(0) = Space(46)

            ' Ends at end of file or after sales_ratio_max_tables records, whichever comes first.
            Do While Not (EOF(1) Or i > sales_ratio_max_tables)
                'for sequential files, 'get' fields is similar to input fields in c
                FileGet(1, sales_ratio_lock)
                ' Each record is read in order as a lock value, a three-character table number and
                ' a 42-character title.
                sales_ratio_nr = Space(3)
                FileGet(1, sales_ratio_nr, RecordNumber:=-1, StringIsFixedLength:=False)
                ' The number is stored as text, e.g. "012" becomes 12 and picks slot 12, so
                ' records may come in any order; a repeated number overwrites the earlier title.
                srl = CInt(sales_ratio_nr)
                bypass_buffer = Space(42)
                FileGet(1, bypass_buffer, RecordNumber:=-1, StringIsFixedLength:=False)
                sales_ratio_line(srl) = bypass_buffer
                i += 1
            Loop
            FileClose(1)
        Catch ex As Exception
            ' Closes channel 1 on the failure path so the handle is released.
            FileClose(1)
            MsgBox("Load_Table failed: " & ex.ToString)
        End Try

    End Sub
#End Region

#Region "Button Routines "
    '-------------------------------------------------------
    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        '-------------------------------------------------------

        doing_preview = CheckBoxPreview.Checked
        ' All the run's work happens here, and the form closes at the end of a run that raises no
        ' error.
        Process_Start_Button()

    End Sub

    '-------------------------------------------------------
    Sub Process_Start_Button()
        '-------------------------------------------------------

        Try
            ' Both the assessed value list and the sale price list need a selection; without one,
            ' the run stops before any work file is created and focus moves to the empty list.
            If lb_srch_item_nr1.SelectedItem = Nothing Then
                MsgBox("You must select an Assessed Value field first")
                lb_srch_item_nr1.Focus()
                Exit Sub
            End If
            If lb_srch_item_nr2.SelectedItem = Nothing Then
                MsgBox("You must select a Sales Price field first")
                lb_srch_item_nr2.Focus()
                Exit Sub
            End If

            Dim result As DialogResult

            ' AllowSomePages lets the user choose a page range, which PrintPage reads from
            ' PrintDialog1.PrinterSettings to skip or stop pages.
            PrintDialog1.AllowSomePages = True
            PrintDialog1.ShowHelp = True
            PrintDialog1.Document = PrintDocument1
            PrintDocument1.DocumentName = "Univers Sales Ratio"
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            ' A fixed-width font keeps the padded columns built by Format_Print_Line aligned.
            printFont = New Font("Courier New", 7)

            ' Work file names end in the station number as three digits, e.g. lsn 7 gives
            ' UV472TMP.007, so stations sharing rtn.z_start_in_path use separate files; a file
            ' left from an earlier run is deleted first.
            sales_ratio_temp_file_id = "UV472TMP." & Format(lsn, "000")
            sales_ratio_temp_pathfile = rtn.z_start_in_path & "\" & sales_ratio_temp_file_id
            If System.IO.File.Exists(sales_ratio_temp_pathfile) Then
                System.IO.File.Delete(sales_ratio_temp_pathfile)
            End If
            ' Channels 13, 12 and 16 are fixed numbers that BeginPrint and Format_Print_Line rely
            ' on, so they must stay open until rendering ends.
            FileOpen(13, sales_ratio_temp_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

            sales_ratio_temp_break_file_id = "UV472BRK." & Format(lsn, "000")
            sales_ratio_temp_break_pathfile = rtn.z_start_in_path & "\" & sales_ratio_temp_break_file_id
            If System.IO.File.Exists(sales_ratio_temp_break_pathfile) Then
                System.IO.File.Delete(sales_ratio_temp_break_pathfile)
            End If
            FileOpen(12, sales_ratio_temp_break_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

            sales_ratio_chi_file_id = "U471SLSR." & Format(lsn, "000")
            sales_ratio_chi_pathfile = rtn.z_start_in_path & "\" & sales_ratio_chi_file_id
            If System.IO.File.Exists(sales_ratio_chi_pathfile) Then
                System.IO.File.Delete(sales_ratio_chi_pathfile)
            End If
            FileOpen(16, sales_ratio_chi_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
            ' Both branches run the PrintDocument events; the progress bar restarts and
            ' progress_bar_max_set is cleared so the first record read sets the bar's maximum.
            If doing_preview = True Then
                ProgressBar1.Value = 0
                progress_bar_max_set = False
                previewDlg.Document = PrintDocument1
                previewDlg.Size = New Size(800, 600)
                previewDlg.Text = "Sales Ratio Report"
                previewDlg.ShowDialog(Me)
            Else
                ' If the print dialog is cancelled nothing prints, but the work files are still
                ' removed and the form still closes.
                result = PrintDialog1.ShowDialog()
                If result = DialogResult.OK Then
                    ProgressBar1.Value = 0
                    progress_bar_max_set = False
                    PrintDocument1.Print()
                End If
            End If

            ' Each channel is closed before its file is deleted, because an open channel holds the
            ' file.
            FileClose(13)
            System.IO.File.Delete(sales_ratio_temp_pathfile)
            FileClose(12)
            System.IO.File.Delete(sales_ratio_temp_break_pathfile)
            FileClose(16)
            System.IO.File.Delete(sales_ratio_chi_pathfile)

            Me.Close()
        Catch ex As Exception
            ' The Exists checks below cover files not yet created when the error occurred.
            FileClose(13)
            FileClose(12)
            FileClose(16)
            If System.IO.File.Exists(sales_ratio_temp_pathfile) Then System.IO.File.Delete(sales_ratio_temp_pathfile)
            If System.IO.File.Exists(sales_ratio_temp_break_pathfile) Then System.IO.File.Delete(sales_ratio_temp_break_pathfile)
            If System.IO.File.Exists(sales_ratio_chi_pathfile) Then System.IO.File.Delete(sales_ratio_chi_pathfile)
            MsgBox("Process_Start_Button rtn failed: " & ex.ToString)
        End Try

    End Sub
#End Region

#Region "Print Routines "
    '-------------------------------------------------------
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        '-------------------------------------------------------

        '  Mandatory Portion of Query
        srl = u011_sales_ratio_report

        'the rest of these may be optional - used in most generic runtime systems
        TotalAssessedValue = 0          'total assessed value reported on report
        TotalSalePrice = 0              'total sale price reported on report
        SumRatios = 0                   'sum of reported ratios
        SumSqRatios = 0                 'sum of squares of reported ratios
        INV = 0                         'incorrectly entered nr
        RatiosLT1 = 0                   'ratios less than 1
        RatiosGT1 = 0                   'ratios greater than 1
        RatiosEQ1 = 0                   'ratios equal 1
        RatiosLTMean = 0                'ratios less than mean
        RatiosGTMean = 0                'ratios greater than mean
        RatiosEQMean = 0                'ratios equal mean
        RecordCount = 0                'nbr of active, valid records
        NumRatios = 0                   'number of ratios
        WgtMean = 0                     'weighted mean
        MeanRatio = 0                  'mean of ratios
        StandardDeviation = 0           'standard deviation
        MeanStandardDeviation = 0       'mean standard deviation
        Median = 0                      'median
        NSTD = 0                        'nbr of standard deviation

        'non-generic variables may be added after this point
        '  non-generic; meaning will change from report to report
        which_summary_to_print = 0      'used during print routine, tells which page to print
        which_break_am_i_on = 1         'used to tell which break page to start printing from
        ppcnt = 0                       'count of print lines between page changes
        MaxPcnt = 58                    'max count of print lines per page

        Load_Break_Table()

        ' Each rendering (the preview's, then printing from it) starts with empty work files.
        FileClose(13, 12, 16)
        System.IO.File.Delete(sales_ratio_temp_pathfile)
        System.IO.File.Delete(sales_ratio_temp_break_pathfile)
        System.IO.File.Delete(sales_ratio_chi_pathfile)
        FileOpen(13, sales_ratio_temp_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        FileOpen(12, sales_ratio_temp_break_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        FileOpen(16, sales_ratio_chi_pathfile, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)

        ' Both page counters restart at 1 and do_i_print_this_page starts true, so page 1 is drawn
        ' unless what_page_to_print decides otherwise.
        print_page_count = 1
        line_count = 1
        what_page_am_i_on = 1
        do_i_print_this_page = True

    End Sub
    '-------------------------------------------------------
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        '-------------------------------------------------------

        sel.Close()
    End Sub
    '-------------------------------------------------------
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '-------------------------------------------------------
#Region "Variables"
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim yPosOfDetailItem As Single
        Dim xPosOfDetailItem As Single

        Dim linesPrinted As Integer = 0

        Dim cnt As Integer

        xPosOfDetailItem = 30
        yPosOfDetailItem = 50
        ' A 1-unit black pen draws the rule above the footer.
        Dim penForTotalLine As New Pen(Color.Black, 1)
#End Region

        Try
            ' The loop lets one call render several pages onto the same Graphics while pages
            ' before the requested FromPage are being skipped; in every other case it is left
            ' after one page.
            While True
#Region "Print Final Totals"
                ' This flag is set once the records run out, so the next call prints summary pages
                ' instead of details.
                If time_to_do_final_totals = True Then

#Region "Print Top Header"

                    Print_Top_Header(e,
                                     yPos, linesPrinted,
                                     xPosOfDetailItem, yPosOfDetailItem, penForTotalLine)

#End Region

                    ' which_summary_to_print steps from 0 to 1 to 2: one statistical summary page,
                    ' then one page per break, then done.
                    Select Case which_summary_to_print

                        Case 0
                            Print_Statistical_Summary(e, yPos, linesPrinted, xPosOfDetailItem,
                                                      yPosOfDetailItem, penForTotalLine)
                            which_summary_to_print = 1
                        Case 1
                            Print_Break_Total_Summary(e, yPos, linesPrinted, xPosOfDetailItem,
                                                      yPosOfDetailItem, penForTotalLine)
                            ' Breaks run from 1 to 10, and an item of five spaces ends the list,
                            ' e.g. with breaks 1 to 3 defined, break 4 reads blank and the
                            ' summaries end after the third break page; OrElse tests the bound
                            ' first so index 11 is never read.
                            which_break_am_i_on += 1
                            If which_break_am_i_on > 10 OrElse
                                sales_ratio_break_card_item(which_break_am_i_on) = "     " Then
                                which_summary_to_print += 1
                            End If
                    End Select

                    ' Past summary 1 the job ends; otherwise the next call prints another summary
                    ' page.
                    If which_summary_to_print > 1 Then
                        time_to_do_final_totals = False
                        e.HasMorePages = False
                    Else
                        e.HasMorePages = True
                    End If
                    ' Summary pages also get the footer and the page counting and range checks.
                    GoTo Print_Counter

                End If
#End Region
                ' A detail page starts out assuming it is the last; HasMorePages becomes true only
                ' at a page break or at end of data.
                time_to_do_final_totals = False
                e.HasMorePages = False
                ' The number of font-height lines that fit in the margin area, e.g. 900 units at
                ' 10 per line gives 90.
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

#Region "Print Top Header"

                Print_Top_Header(e,
                                 yPos, linesPrinted,
                                 xPosOfDetailItem, yPosOfDetailItem, penForTotalLine)

#End Region


#Region "Print Detail Items"

                ' The column name line and the dash line follow the top header on every detail
                ' page.
                Prep_Name_Headers()
                yPos = yPosOfDetailItem + (linesPrinted * printFont.GetHeight(e.Graphics))
                ' Every draw is gated on do_i_print_this_page, set by what_page_to_print, so a
                ' page that is not drawn is still stepped through and its records still reach the
                ' totals.
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black,
                                          xPosOfDetailItem, yPos, New StringFormat)
                End If
                linesPrinted += 1

                Prep_Dash_Headers()
                yPos = yPosOfDetailItem + (linesPrinted * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black,
                                          xPosOfDetailItem, yPos, New StringFormat)
                End If
                linesPrinted += 1

                ' cnt counts detail lines within the current group of five.
                cnt = 0

                Do
#Region "Loop"
                    ' Returns true at end of data, which sends control to the end-of-data step.
                    EOFile = sel.Read(b_processed_count, b_max_base_rcds)
                    If EOFile = True Then
                        GoTo Pend
                    End If

                    ' The maximum is set once, on the first record read, from b_max_base_rcds.
                    If progress_bar_max_set = False Then
                        progress_bar_max_set = True
                        ProgressBar1.Maximum = b_max_base_rcds
                        previewDlg.progressMax = b_max_base_rcds
                        ProgressBar1.Value = 1
                        previewDlg.progressPos = 1
                    End If

                    ' The value is kept below the maximum; the bar is filled to the maximum only
                    ' at end of data.
                    If b_processed_count < ProgressBar1.Maximum Then
                        ProgressBar1.Value = b_processed_count
                        previewDlg.progressPos = b_processed_count
                    End If

#Region "Format Print Line"
                    '------------------------
                    Format_Print_Line()
                    '------------------------
#End Region

                    yPos = yPosOfDetailItem + (linesPrinted * printFont.GetHeight(e.Graphics))
                    what_page_to_print()
                    If do_i_print_this_page = True Then
                        e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black,
                                              xPosOfDetailItem, yPos, New StringFormat)
                    End If


                    linesPrinted += 1
                    cnt += 1
                    ' After every fifth detail line one extra line is skipped, so records print in
                    ' groups of five separated by a blank line.
                    If cnt > 4 Then
                        linesPrinted += 1
                        cnt = 0
                    End If

                    ' The page breaks six lines short of the page height, which keeps the last
                    ' lines clear. It also breaks before line 80, where the footer is drawn, so
                    ' with 90 lines per page the break comes once linesPrinted reaches 80.
                    If linesPrinted > (linesPerPage - 6) OrElse linesPrinted >= 80 Then

#Region "Increment Page"
                        '------------------
                        what_page_to_print()
                        ' HasMorePages is set only when this page is drawn, so a skipped page does
                        ' not ask the print engine for another page.
                        If do_i_print_this_page = True Then
                            e.HasMorePages = True
                        End If
                        doing_multi_pages = True
                        '------------------
#End Region

                        ' The record just read has already been drawn, so the next call resumes
                        ' with the next sel.Read.
                        GoTo Print_Counter
                    End If
                    '-------------------------------------------------------
#End Region
                Loop While True
#End Region
' End of data: the progress display is filled and the following page holds the summaries.
Pend:

                ProgressBar1.Value = ProgressBar1.Maximum
                previewDlg.progressPos = previewDlg.progressMax
                time_to_do_final_totals = True
                what_page_to_print()

                If do_i_print_this_page = True Then
                    e.HasMorePages = True
                End If
                doing_multi_pages = True

Print_Counter:
#Region "Print Page Counter"
                '----------------------------------------------------------
                linesPrinted = 80
                ' E.g. with a font height of 10, the rule sits at 50 + 80 × 10 = 850.
                yPos = yPosOfDetailItem + (linesPrinted * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawLine(penForTotalLine, xPosOfDetailItem, yPos, _
                    xPosOfDetailItem + CSng(775), yPos)
                End If
                linesPrinted += 1
                ' The footer shows the table number srl as three digits and the first 40
                ' characters of its title. srl is set to the run's table in BeginPrint.
                line = "  " & Format(srl, "000") & "  -  " & Routines.WipeOut(Mid(sales_ratio_line(srl), 1, 40)) & Space(61) & "Page " & Format(print_page_count, "##")
                yPos = yPosOfDetailItem + (linesPrinted * printFont.GetHeight(e.Graphics))
                what_page_to_print()
                If do_i_print_this_page = True Then
                    e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, xPosOfDetailItem, yPos, New StringFormat)
                End If
                '----------------------------------------------------------
#End Region

                ' what_page_am_i_on counts pages rendered, drawn or not; print_page_count feeds
                ' the footer number and the ToPage check.
                what_page_am_i_on += 1
                print_page_count += 1

                ' A FromPage of 0 means no range was chosen, so this page is handed back to the
                ' print engine.
                If PrintDialog1.PrinterSettings.FromPage = 0 Then
                    'do it all
                    Exit While
                Else
                    ' With a range, a page number past ToPage ends the job, e.g. for pages 2 to 3,
                    ' print_page_count is 4 after page 3 and printing stops.
                    If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                        'stop now
                        e.HasMorePages = False

                        Exit While
                    Else
                        'keep doing
                        If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then
                            'keep doing
                            Exit Sub
                        Else
                            'recycle
                            linesPerPage = 0
                            ' Pages before FromPage are rendered onto the same Graphics and not
                            ' returned, e.g. with FromPage 2, after page 1 what_page_am_i_on is 2,
                            ' which is not above 2, so the positions reset and page 2 renders in
                            ' this same call.
                            yPos = 0
                            linesPrinted = 0
                            xPosOfDetailItem = 10
                            yPosOfDetailItem = 50
                        End If
                    End If
                End If
            End While

        Catch ex As Exception
            ' An error is shown in a message and not raised; the job then continues or ends by
            ' whatever HasMorePages already holds.
            MsgBox("PrintDocument1_PrintPage failed: " & ex.ToString)
        End Try
    End Sub
    '------------------------------------------------------------------------------------
    Public Sub Format_Print_Line()
        '------------------------------------------------------------------------------------
        Dim sc11 As Byte
        ' Builds the shared line for the current sel record, with one column per card in
        ' sales_ratio_data and each column followed by a space. Card type 51 is the computed ratio
        ' column, which also updates the report totals and appends to files 13 and 16. Other cards
        ' read a field from sel.DBuf and format it by its nf_type. An error shows a message and
        ' leaves line as far as it had got.
        Dim sc21 As Integer
        Dim dd As Double
        Dim text_item As String
        Dim non_numeric_item As String
        Dim numeric_item As String
        Dim formatted_numeric_item As String
        Dim non_numeric_size As Integer
        Dim single_value As Single
        Dim binary_item As String
        Dim packed_item As String
        Dim assessed_work As String
        Dim sale_price_work As String
        Dim assessed_value As Double
        Dim ratio As Single

        ' Indexes 1 to 10 receive the break texts from Format_Break_Fields; only those ten are
        ' written to file 13.
        Dim break_items(10) As String

        ' Concatenation treats Nothing as an empty string, so the first column starts the line.
        line = Nothing

        Try
            For srd = 1 To sales_ratio_data_max_tables
                ' Each card is a packed string: character 1 holds the card type and character 2
                ' the item number as character codes, 3–22 the name, 23–43 the format, 44 the
                ' field size and 46 the starting position as character codes.
                srd_card_type = Asc(Mid(sales_ratio_data(srd), 1, 1))
                srd_item_nr = Asc(Mid(sales_ratio_data(srd), 2, 1)) 'item NUMBER
                srd_item_name = Routines.WipeOut(Mid(sales_ratio_data(srd), 3, 20)) 'item NAME
                srd_data_format = Routines.WipeOut(Mid(sales_ratio_data(srd), 23, 21))
                srd_data_field_size = Asc(Mid(sales_ratio_data(srd), 44, 1))
                srd_data_starting_pos = Asc(Mid(sales_ratio_data(srd), 46, 1))

                If srd_card_type = 51 Then
                    ' The assessed value comes from buffer 1 through layout row 0, and the sale
                    ' price from buffer 7 through layout row 6; the list selections are 1-based
                    ' and the layout columns 0-based, hence the minus 1.
                    assessed_work = Mid(sel.DBuf(1), sel.nf_pos(0, selected_assessed_value - 1), sel.nf_size(0, selected_assessed_value - 1))
                    assessed_value = Routines.Convert_String_to_Double(assessed_work)

                    sale_price_work = Mid(sel.DBuf(7), sel.nf_pos(6, selected_sales_price - 1), sel.nf_size(6, selected_sales_price - 1))
                    dd = Routines.Convert_String_to_Double(sale_price_work)
                    ' The sale price total and the record count grow for every record, zero prices
                    ' included.
                    TotalSalePrice = TotalSalePrice + dd
                    RecordCount = RecordCount + 1
                    ' A zero sale price gives no ratio. The column prints 0.00, the record counts
                    ' as invalid, and it adds nothing to the assessed total, the ratio sums or file 16.
                    If dd = 0 Then
                        formatted_numeric_item = Format(0, "###0.00")
                        line = line & Prep_Size(formatted_numeric_item, srd_data_field_size) & " "
                        INV = INV + 1
                        ' The zero record keeps file 13's layout: the same three numbers as a
                        ' ratio record, then 300 blanks where a ratio record has its ten break
                        ' texts.
                        FilePut(13, CSng(0))
                        FilePut(13, CDbl(0))
                        FilePut(13, CDbl(0))
                        FilePut(13, Space(300), -1, False)
                    Else
                        ' E.g. an assessed value of 90,000 over a sale of 100,000 gives 0.90,
                        ' which prints as 0.90 and counts as below 1.
                        ratio = CSng(assessed_value / dd)
                        TotalAssessedValue = TotalAssessedValue + assessed_value
                        formatted_numeric_item = Format(ratio, "###0.00")
                        line = line & Prep_Size(formatted_numeric_item, srd_data_field_size) & " "
                        SumRatios = SumRatios + ratio
                        SumSqRatios = SumSqRatios + ratio * ratio
                        ' Ratios within 0.0001 of 1 count as equal to 1, so Single rounding of an
                        ' exact match still lands in that count.
                        Select Case ratio
                            Case Is < 0.9999F
                                RatiosLT1 = RatiosLT1 + 1
                            Case Is > 1.0001F
                                RatiosGT1 = RatiosGT1 + 1
                            Case Else
                                RatiosEQ1 = RatiosEQ1 + 1
                        End Select
                        ' Ratio record layout in file 13: the ratio as Single, the assessed value
                        ' and the sale price as Double, then the ten break texts.
                        FilePut(13, ratio)
                        FilePut(13, assessed_value)
                        FilePut(13, dd)
                        Format_Break_Fields(break_items)
                        For break_nr = 1 To 10
                            FilePut(13, break_items(break_nr), -1, False)
                        Next
                        ' File 16 receives each computed ratio followed by a zero character.
                        FilePut(16, ratio)
                        FilePut(16, Chr(0))
                    End If
                Else
                    ' A missing buffer for the card's record type ends the line early, and the
                    ' columns already added stay.
                    If sel.DBuf(srd_card_type) = Nothing Then
                        Exit Sub
                    End If

                    ' The field's nf_type picks the decoding; card type and item number are
                    ' 1-based while the layout arrays are 0-based, and a type outside 1 to 5 adds
                    ' no column.
                    Select Case sel.nf_type(srd_card_type - 1, srd_item_nr - 1)

                        Case 1
#Region "Non Numeric"
                            '-------------------------------------------------------------
                            non_numeric_item = Mid(sel.DBuf(srd_card_type),
                                                               sel.nf_pos(srd_card_type - 1, srd_item_nr - 1),
                                                               sel.nf_size(srd_card_type - 1, srd_item_nr - 1))
                            non_numeric_item = Routines.WipeOut(non_numeric_item)
                            ' Text is cut to the field size and padded after the separator space,
                            ' e.g. size 10 and "OAK ST" gives "OAK ST", one space, then four
                            ' spaces, 11 characters in all.
                            line = line & Mid(non_numeric_item, 1, srd_data_field_size) & " "
                            non_numeric_size = Len(non_numeric_item)
                            If non_numeric_size < srd_data_field_size Then
                                sc21 = srd_data_field_size - non_numeric_size
                                line = line & Space(sc21)
                            End If
                            '-------------------------------------------------------------
#End Region

                        Case 2
#Region "Integer"
                            '-------------------------------------------------------------
                            binary_item = Mid(sel.DBuf(srd_card_type),
                                                                  sel.nf_pos(srd_card_type - 1, srd_item_nr - 1),
                                                                  sel.nf_size(srd_card_type - 1, srd_item_nr - 1))
                            ' The field's characters are decoded to an integer, then laid out by
                            ' the card's format and field size.
                            sc21 = Routines.Convert_String_to_Integer(binary_item)
                            formatted_numeric_item = Prep_Format(srd_data_format)
                            numeric_item = Format(sc21, formatted_numeric_item)
                            line = line & Prep_Size(numeric_item, srd_data_field_size) & " "
                            '-------------------------------------------------------------
#End Region

                        Case 3
#Region "Single"
                            '-------------------------------------------------------------
                            packed_item = Mid(sel.DBuf(srd_card_type),
                                         sel.nf_pos(srd_card_type - 1, srd_item_nr - 1),
                                         sel.nf_size(srd_card_type - 1, srd_item_nr - 1))
                            ' The field's characters are decoded to a Single, then formatted and
                            ' sized like the integer column.
                            single_value = Routines.Convert_String_to_Single(packed_item)

                            formatted_numeric_item = Prep_Format(srd_data_format)
                            numeric_item = Format(single_value, formatted_numeric_item)
                            line = line & Prep_Size(numeric_item, srd_data_field_size) & " "
                            '-------------------------------------------------------------
#End Region

                        Case 4
#Region "Double"
                            '-------------------------------------------------------------
                            text_item = Mid(sel.DBuf(srd_card_type),
                                             sel.nf_pos(srd_card_type - 1, srd_item_nr - 1),
                                             sel.nf_size(srd_card_type - 1, srd_item_nr - 1))
                            ' The field's characters are decoded to a Double, then formatted and
                            ' sized like the integer column.
                            dd = Routines.Convert_String_to_Double(text_item)
                            formatted_numeric_item = Prep_Format(srd_data_format)
                            numeric_item = Format(dd, formatted_numeric_item)
                            line = line & Prep_Size(numeric_item, srd_data_field_size) & " "
                            '-------------------------------------------------------------
#End Region

                        ' Asc uses only the first character of the field, so the column prints
                        ' that character's code as a number.
                        Case 5
#Region "Single Byte"
                            '-------------------------------------------------------------
                            sc11 = Asc(Mid(sel.DBuf(srd_card_type),
                                     sel.nf_pos(srd_card_type - 1, srd_item_nr - 1),
                                     sel.nf_size(srd_card_type - 1, srd_item_nr - 1)))
                            numeric_item = CStr(sc11)
                            line = line & Prep_Size(numeric_item, srd_data_field_size) & " "
                            '-------------------------------------------------------------
#End Region
                    End Select
                End If
            Next
        Catch ex As Exception
            MsgBox("Format_Print_Line rtn failed: " & ex.ToString)
        End Try
    End Sub

#End Region

End Class
