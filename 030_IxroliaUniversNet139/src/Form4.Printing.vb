Imports System.IO.StreamReader
Imports System.IO.File
Imports Ixrolia.Univers.Routines
Imports Selfil
Imports System.Drawing.Printing

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

#Region "    Form Public Routines"

    ''' <summary>
    ''' Fills one of four item lists. which_one 1 to 4 selects the identifier, first factor, second
    ''' factor or difference list; any other value changes nothing.
    ''' </summary>
    Public Sub Populate_cbo_srch_item_nr(ByVal which_one)
        Dim temp_max_items As Integer
        Dim i As Integer

        Try

            'Routine to load the Combo Box with the
            '    appropriate Item Numbers.

            'First One
            If which_one = 1 Then
                cbo_srch_item_nr1.Visible = True

                ' The list is emptied before the class test, so an unselected class leaves it
                ' empty and no earlier list remains on show.
                cbo_srch_item_nr1.BeginUpdate()
                cbo_srch_item_nr1.Items.Clear()
                cbo_srch_item_nr1.EndUpdate()

                'Only if a class was selected
                If Mid(cbo_srch_card_type1.SelectedItem, 1, 1) <> "0" Then

                    'Load Items for the selected class
                    cbo_srch_item_nr1.BeginUpdate()
                    ' Only the first character of the selected class entry is read. "0" means no
                    ' class, and "3" gives the zero-based class index 2.
                    temp_max_items = sel.max_factors(Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1)

                    ' Entries read as number, space, name; item 7 shows as "7" followed by its
                    ' name. A count of 0 adds nothing.
                    For i = 1 To temp_max_items
                        'Here we become ugly in formatting
                        'the Item Names so as to make a combination
                        'of number  item name in the drop down list
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") + " " + _
                            sel.field_names((Mid(cbo_srch_card_type1.SelectedItem, 1, 1) - 1), i - 1))
                    Next i

                    cbo_srch_item_nr1.EndUpdate()
                    ' The stored item number is one-based, while SelectedIndex is zero-based. An
                    ' index outside the list raises an exception, which the Catch below reports.
                    cbo_srch_item_nr1.SelectedIndex = editorForm.ud_id_item_nr - 1
                End If
            End If

            'Second One
            If which_one = 2 Then
                cbo_srch_item_nr2.Visible = True

                cbo_srch_item_nr2.BeginUpdate()
                cbo_srch_item_nr2.Items.Clear()
                cbo_srch_item_nr2.EndUpdate()

                'Only if a class was selected
                If Mid(cbo_srch_card_type2.SelectedItem, 1, 1) <> "0" Then

                    'Load Items for the selected class
                    cbo_srch_item_nr2.BeginUpdate()
                    temp_max_items = sel.max_factors(Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1)

                    For i = 1 To temp_max_items
                        'Here we become ugly in formatting
                        'the Item Names so as to make a combination
                        'of number  item name in the drop down list
                        cbo_srch_item_nr2.Items.Add(Format(i, "##0") + " " + _
                            sel.field_names((Mid(cbo_srch_card_type2.SelectedItem, 1, 1) - 1), i - 1))
                    Next i

                    cbo_srch_item_nr2.EndUpdate()
                    cbo_srch_item_nr2.SelectedIndex = editorForm.ud_factor1_item_nr - 1
                End If
            End If

            'Third One
            If which_one = 3 Then
                cbo_srch_item_nr3.Visible = True

                cbo_srch_item_nr3.BeginUpdate()
                cbo_srch_item_nr3.Items.Clear()
                cbo_srch_item_nr3.EndUpdate()

                'Only if a class was selected
                If Mid(cbo_srch_card_type3.SelectedItem, 1, 1) <> "0" Then

                    'Load Items for the selected class
                    cbo_srch_item_nr3.BeginUpdate()
                    temp_max_items = sel.max_factors(Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1)

                    For i = 1 To temp_max_items
                        'Here we become ugly in formatting
                        'the Item Names so as to make a combination
                        'of number  item name in the drop down list
                        cbo_srch_item_nr3.Items.Add(Format(i, "##0") + " " + _
                            sel.field_names((Mid(cbo_srch_card_type3.SelectedItem, 1, 1) - 1), i - 1))
                    Next i

                    cbo_srch_item_nr3.EndUpdate()
                    cbo_srch_item_nr3.SelectedIndex = editorForm.ud_factor2_item_nr - 1
                End If
            End If

            'Fourth One
            If which_one = 4 Then
                cbo_srch_item_nr4.Visible = True

                cbo_srch_item_nr4.BeginUpdate()
                cbo_srch_item_nr4.Items.Clear()
                cbo_srch_item_nr4.EndUpdate()

                'Only if a class was selected
                If Mid(cbo_srch_card_type4.SelectedItem, 1, 1) <> "0" Then

                    'Load Items for the selected class
                    cbo_srch_item_nr4.BeginUpdate()
                    temp_max_items = sel.max_factors(Mid(cbo_srch_card_type4.SelectedItem, 1, 1) - 1)

                    For i = 1 To temp_max_items
                        'Here we become ugly in formatting
                        'the Item Names so as to make a combination
                        'of number  item name in the drop down list
                        cbo_srch_item_nr4.Items.Add(Format(i, "##0") + " " + _
                            sel.field_names((Mid(cbo_srch_card_type4.SelectedItem, 1, 1) - 1), i - 1))
                    Next i

                    cbo_srch_item_nr4.EndUpdate()
                    cbo_srch_item_nr4.SelectedIndex = editorForm.ud_diff_item_nr - 1
                End If
            End If

        Catch ex As Exception
            ' The message shows which_one immediately followed by the exception text.
            MsgBox("Populate_cbo_srch_item_nr rtn failed: " & _
                which_one & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Names are shown in the same order as the four item lists: identifier, first factor, second
    ''' factor, difference.
    ''' </summary>
    Public Sub Populate_Txt_Name()
        'Simply Populate the Textboxes with the Name
        'pulled from the Parameter file
        txt_item_name1.Text = editorForm.ud_id_name
        txt_item_name2.Text = editorForm.ud_factor1_name
        txt_item_name3.Text = editorForm.ud_factor2_name
        txt_item_name4.Text = editorForm.ud_diff_name
    End Sub
    ''' <summary>
    ''' A stored value outside the control's Minimum to Maximum range raises
    ''' ArgumentOutOfRangeException. Nothing here handles it, so it passes to the caller.
    ''' </summary>
    Public Sub Populate_AB()
        num_ab1.Value = editorForm.ud_ab1
        num_ab2.Value = editorForm.ud_ab2
        num_ab3.Value = editorForm.ud_ab3
    End Sub
    Public Sub Populate_PB()
        num_pb1.Value = editorForm.ud_pb1
        num_pb2.Value = editorForm.ud_pb2
        num_pb3.Value = editorForm.ud_pb3
    End Sub

    ''' <summary>
    ''' Every running total and counter is reset here, as each print pass begins. Without this, a second run,
    ''' or printing from the preview, would add onto the totals of the pass before.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles PrintDocument1.BeginPrint
            'Initialize "Total" Variables
            KS = 0
            VF12 = 0
            TDIFF = 0
            SDAD = 0
            INVF1 = 0
            INVF2 = 0
            TDENO = 0
            TNUMO = 0
            INV12 = 0
            F1OBS = 0
            F2OBS = 0
            SDPD = 0
            TPDIF = 0

            'Initialize "Per Line" Variables
            DIFF = 0
            PND = 0
            PPND = 0

            'Counters
            AH1 = 0
            AH2 = 0
            AH3 = 0
            PDIF = 0
            PH1 = 0
            PH2 = 0
            PH3 = 0
            PctPrintCount = 0

            print_page_count = 1
            line_count = 1
            what_page_am_i_on = 1
            do_i_print_this_page = True
            time_to_do_final_totals = False
    End Sub

    Public Sub Process_Start_Button()
        Try

            'Assume true to start
            allow_update = True

            ' The read/write check only runs when an identifier class is set. Otherwise
            ' allow_update stays True.
            If editorForm.ud_id_card_type > 0 Then

                'Get Selfil Read/Write Flag
                '    (1=Read/Write    0=Read/Only)
                selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))

                'Is Selfil locked as Read only
                If selfil_read_write_flag = 0 Then
                    MsgBox("You are attempting an Update with a Read/Only Selfil." & vbCr & _
                        "No Update will occur.", MsgBoxStyle.Exclamation, "Read/Write Check")
                    allow_update = False
                End If
            End If

            ' Enables the page range in the dialog. PrintPage reads that range from FromPage and
            ' ToPage.
            Me.PrintDialog1.AllowSomePages = True
            Me.PrintDialog1.ShowHelp = True
            Me.PrintDialog1.Document = Me.PrintDocument1
            Me.PrintDocument1.DocumentName = "Univers"

            'Landscape?
            If set_landscape = True Then
                Me.PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                Me.PrintDocument1.DefaultPageSettings.Landscape = False
            End If


            'Create Font Object
            printFont = New Font("Courier New", 7)
            which_summary_to_print = 0

            'In case there are multiple classes involved,
            'which deals with the Statistical Breaks and subtotals
            which_break_am_i_on = 1

            'Set Counts for paging
            ppcnt = 0
            MaxPcnt = 58

            'This Section initializes the global
            '    Validation Variables to help ease
            '    in the Live Update of the Universe
            If editorForm.ud_valid1_zero > 0 Then
                ' The trailing space in "NO " is required, because Format_Print_Line compares
                ' against exactly "NO ".
                VLD(1) = "YES"
            Else
                VLD(1) = "NO "
            End If
            If editorForm.ud_valid2_zero > 0 Then
                VLD(2) = "YES"
            Else
                VLD(2) = "NO "
            End If

            'Execution - Milestone 1
            'Initialize ADB() Array Variables
            ADB(1) = editorForm.ud_ab1
            ADB(2) = editorForm.ud_ab2
            ADB(3) = editorForm.ud_ab3

            'Execution - Milestone 2
            'Initialize PB() Array Variables
            PB(1) = editorForm.ud_pb1
            PB(2) = editorForm.ud_pb2
            PB(3) = editorForm.ud_pb3

            'Execution - Milestone 3
            'Stupidly simple
            ProgressBar1.Visible = True
            ProgressBar1.Value = 0

            ' Cleared so that the first page sets the bar maximum from the record count.
            progress_bar_max_set = False

            'Preview?
            If doing_preview = True Then
                '    Close Selfil Prior to Preview
                '    Because they don't allow second
                '    Read Lines getting interupted
                sel.Close()

                Me.PrintPreviewDialog1.Document = PrintDocument1
                Me.PrintPreviewDialog1.SetDesktopLocation(0, 0)
                ' The preview dialog renders pages by raising PrintPage, so the records are read,
                ' the totals accumulated and any write-back performed while the preview is built.
                Me.PrintPreviewDialog1.ShowDialog()
            Else

                'Execution - Milestone 4
                Dim dr As DialogResult
                ' On Cancel nothing is printed and the Start button stays enabled.
                dr = PrintDialog1.ShowDialog

                'If Not Cancel
                If dr = DialogResult.OK Then
                    sel.Close()

                    'Execution - Milestone 5
                    'Activates Event Page Printing
                    PrintDocument1.Print()

                    ' Disable the input controls until the operation is completed,
                    Button_Start.Enabled = False
                End If
            End If

            ProgressBar1.Visible = False

            'Clear Print Dialog i.e. condition class
            '    in summary to report shows as from
            '    and to the last one

            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages
        Catch ex As Exception
            MsgBox("Process_Start_Button rtn failed: " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Each call draws one page. Paging state lives in form fields and so carries across calls. For
    ''' pages before the requested range, the body runs again through NextPage on the same Graphics
    ''' instead of returning to the print system.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim secondary_count As Integer
        Dim topMargin As Single = 0
        Dim linesPerPage As Single = 0
        Dim leftMargin As Single = 10
        Dim topMarg As Single = 50
        Dim myPen As New Pen(Drawing.Color.Black, 1)

        Try
NextPage:
            '#################################_____EVENT_____#################################
            '           PrintDocument1_PrintPage():
            '               This is the Heart of the Printing System for the Universe
            '           Report.  It gets called each time a page break occurs
            '           (when there are more lines to print than will fit on a page).
            '               Notice the call to the Print_Top_Header() Routine.
            '           It 's the job of this section to figure out the location
            '           of each of the subsequent lines by tracking where we
            '           are on the page and adding to a Cumulative Page
            '           Processing Routine.  It starts with PrintDocument1_PrintPage
            '           and goes progressively through a series of other
            '           routines until a line is ready to print.
            '               The printing will continue until all pages have been
            '           accounted for.
            '               Don't let the length alarm you...basically 6 pages
            '           that all do the same thing.
            '####################################_____PHASES_____################\
            '**********************************_____SECTION 1_____***********************
            '      Determine if we should be calling the Routine for the Final Statistical
            '  Summary and subsequent Consolidated Statistical Summary...if not, then
            '  we should print the next line of data.
            If time_to_do_final_totals = True Then

                ' On the totals page, no records are read, and the document always ends after this
                ' page.
                Me.Print_Top_Header(e, yPos, count, leftMargin, topMarg, myPen)
                Me.Print_Statistical_Summary(e, yPos, count, leftMargin, topMarg, myPen)
                e.HasMorePages = False

                GoTo PrintFooter
            Else

                '**********************************_____SECTION 2_____***********************
                'Data is available to the report
                'Every time we launch this Sub we must
                'Calculate how many lines will
                '    actually fit on a page!!
                'This algorithm will key us as to how many
                '    lines fit on a page....
                e.HasMorePages = False
                ' Gives the number of lines that fit inside the margins. For example, a
                ' MarginBounds height of 900 and a line height of 12 give 75 lines.
                linesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)

                '**********************************_____SECTION 3_____***********************

                'This is the Call to the Top Header Routine
                'Note:  This call to gain passes variables
                '    to build the Top Margin which sets us up
                '    for printing output lines.
                Me.Print_Top_Header(e, yPos, count, leftMargin, topMarg, myPen)
                Prep_Name_Headers()

                '**********************************_____SECTION 4_____***********************

                ' Calculate the Y Coord to where the pen should be moved prior
                ' to drawing. In this case all lines should have equal spacing.
                yPos = topMarg + (count * printFont.GetHeight(e.Graphics))

                '########_____Print Name Header Line_____########

                ' Determine whether to print
                what_page_to_print()

                'If Record is selected, i.e. left equals 0, right equals infinity
                If do_i_print_this_page = True Then

                    ' Print this line. "leftMargin" is the left align point of
                    ' the string "line." The system calculates the next left align
                    ' point through the use of artificially stuffed variables and
                    ' lines. Artificial lines are inserted to account for spacing.
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                       leftMargin, yPos, New StringFormat())
                End If

                '########_____Print Dash Line_____########

                ' Print a dashed line between headers and data
                ' First, Increment the Count by One...it represents
                '   the number of lines per page to this point
                count = count + 1

                Prep_Dash_Headers()

                ' Calculate the Y Coord to where the pen should be moved prior
                ' to drawing. In this case all lines should have equal spacing.
                yPos = topMarg + (count * printFont.GetHeight(e.Graphics))

                ' Determine whether to print
                what_page_to_print()

                'If Record is selected, i.e. left equals 0, right equals infinity
                If do_i_print_this_page = True Then

                    ' Print this line. "leftMargin" is the left align point of
                    ' the string "line." The system calculates the next left align
                    ' point through the use of artificially stuffed variables and
                    ' lines. Artificial lines are inserted to account for spacing.
                    e.Graphics.DrawString(line, printFont, Brushes.Black, _
                       leftMargin, yPos, New StringFormat())

                End If

                '********************************************_____Print Data Lines_____*****************
                count = count + 1
                secondary_count = 0

                'A Data Line is Being Printed
                Do

                    'This little dance is to pass a valid File of Data
                    '    (when including Selected values) to the Print
                    '    Procedure.  Otherwise we lose that line to processing.
                    EOFile = sel.Read(b_processed_count, b_max_base_rcds)

                    'End of File provided by Selfil
                    If EOFile = True Then
                        GoTo DoneWithData
                    End If

                    'This little section of code provides for
                    '    some useless (Milestone #5) "progress bar"
                    '    values which make us feel better about
                    '    the fact that it takes 2 minutes to run
                    'In preparation for the display of what we
                    '    are doing in the progress bar we must
                    '    set the Maximum value for the bar's display.

                    'Is Max set yet
                    If progress_bar_max_set = False Then

                        progress_bar_max_set = True
                        ' The maximum is taken once, after the first read, so the bar scales to
                        ' the record count reported by that read.
                        ProgressBar1.Maximum = b_max_base_rcds

                    End If

                    'Prevent overflow on the progress bar
                    If b_processed_count < ProgressBar1.Maximum Then

                        'This "ProgressBar1.Value =" code works quite nicely
                        ProgressBar1.Value = b_processed_count

                    End If

                    '************_____FORMAT OUTPUT DATA LINE_____**********

                    'Assemble Line Prior to Printing
                    '    Same Calculation as Report - Provide the results
                    Format_Print_Line()

                    '<><><><><><><><> Return if below cutoff value <><><><><><><><>
                    If line Is Nothing OrElse PDIF < editorForm.ud_print_pct Then

                        ' Not this one - no need to keep going on this line
                    Else

                        ' Calculate the Y Coord to where the pen should be moved prior
                        ' to drawing. In this case all lines should have equal spacing.
                        yPos = topMarg + (count * printFont.GetHeight(e.Graphics))

                        ' Determine whether to print
                        what_page_to_print()

                        'If Record is selected, i.e. left equals 0, right equals infinity
                        If do_i_print_this_page = True Then

                            ' Print this line. "leftMargin" is the left align point of
                            ' the string "line." The system calculates the next left align
                            ' point through the use of artificially stuffed variables and
                            ' lines. Artificial lines are inserted to account for spacing.
                            e.Graphics.DrawString(line, printFont, Brushes.Black, _
                                                  leftMargin, yPos, New StringFormat())

                        End If

                        ' Increment Line Counters
                        '   base = simply equivalent to the report
                        '       itself, line by line
                        count = count + 1

                        '**********************************_____SECTION 5_____***********************

                        secondary_count = secondary_count + 1

                    End If

                    '**********************************_____SECTION 6_____***********************

                    'Allow for a little extra white space between lines so it
                    '    more readable
                    If secondary_count > 4 Then

                        'Add a line of space
                        count = count + 1
                        secondary_count = 0

                    End If

                Loop Until count > linesPerPage - 6 '***** Should Be Six *****
                '###################################################__End of Public Routine________%%%%%%%^^^^^^^
            End If

            '**********************************_____SECTION 7_____***********************

            ' Check if the page is full. The "count * printFont.GetHeight()" 
            ' equals or exceeds the space we have per page.
            what_page_to_print()
            If do_i_print_this_page = True Then

                ' Run the PrintPage Event Again. If you have provided substantial 
                ' space for your output or require more space, you can increase the
                ' value for "topMarg."
                'Otherwise you'll run out of space

                e.HasMorePages = True

            End If

            GoTo PrintFooter

            '**********************************_____SECTION 8_____***********************
            'This other section to the print routine is similar to the Common Report Generator

DoneWithData:
            '#################################___Here We Work Final Statistical Totals_____#################################
            'This section is for getting the Final Totals

            'Fill the Progress Bar to the brim
            ProgressBar1.Value = ProgressBar1.Maximum

            'Initial Setup for this Section
            If time_to_do_final_totals = False Then
                time_to_do_final_totals = True

                'Are we printing this data
                what_page_to_print()
                If do_i_print_this_page = True Then

                    '##########_____Force to New Page______########
                    'Take us to the next page and print the totals there
                    e.HasMorePages = True

                End If
            Else
                e.HasMorePages = False
            End If

PrintFooter:
            '#################################___Here We Work Statistical Totals - Consolidated_____#################################
            'Reset COunt to the Bottom of the Page
            '    This only works if multiple pages are going to print
            '    When one page is printing this fails to work correctly

            'Calculate the Y Coord to where the pen should be moved prior
            'to drawing. In this case all lines should have equal spacing.
            count = 80 '******** Experiment...Number of lines on the page!!!!

            yPos = topMarg + (count * printFont.GetHeight(e.Graphics))

            '########_____Print Dash Line_____########

            'Line Length:      20TH 20WR  24BK 24BK AH1      PDI   PNP%     CD 20WR  20WR  OD PDIF
            '                10        20        30        40        50        60        70        80
            '       1234567890123456789012345678901234567890123456789012345678901234567890123456789012

            'Keep Counters Synchronized
            what_page_to_print()

            'If Record is selected, i.e. left equals 0, right equals infinity
            If do_i_print_this_page = True Then

                ' Draw a line across the page at the current position.
                e.Graphics.DrawLine(myPen, leftMargin, yPos, _
                                    leftMargin + 775, yPos)

            End If

            ' Increment the Count by One...it represents
            '   the current line number on the page.
            count = count + 1

            '########_____Print Final Header Line_____########
            line = "  " & _
                Format(form1.ul, "000") & "  -  " _
                & WipeOut(Mid(form1.tblIdx.indexRec(form1.ul), 5, 40)) & Space(61) & "Page " & Format(print_page_count, "##")

            ' Calculate the Y Coord to where the pen should be moved prior
            ' to drawing. In this case all lines should have equal spacing.
            yPos = topMarg + (count * printFont.GetHeight(e.Graphics))

            ' Determine whether to print
            what_page_to_print()

            'If Record is selected, i.e. left equals 0, right equals infinity
            If do_i_print_this_page = True Then

                ' Print this line. "leftMargin" is the left align point of
                ' the string "line." The system calculates the next left align
                ' point through the use of artificially stuffed variables and
                ' lines. Artificial lines are inserted to account for spacing.
                e.Graphics.DrawString(line, printFont, Brushes.Black, _
                   leftMargin, yPos, New StringFormat())

            End If

            'We are able to avoid printing extra pages on Final Page
            what_page_am_i_on = what_page_am_i_on + 1

            'Keeps track of Latest Page
            print_page_count = print_page_count + 1

            'Refreshes the Progress Bar Display
            ProgressBar1.Refresh()
            ProgressBar1.Update()

            'Is this all of the pages??????
            'Any it 'what_page_to_print()' should tell us that
            If PrintDialog1.PrinterSettings.FromPage = 0 Then
                Exit Sub
            Else
                ' Once the page counter has passed ToPage, the document ends here and the record
                ' source is closed, even if records remain.
                If PrintDialog1.PrinterSettings.ToPage < print_page_count Then
                    e.HasMorePages = False
                    sel.Close()

                    Exit Sub
                Else

                    ' Inside the requested range, the call returns normally so this page is
                    ' emitted.
                    If what_page_am_i_on > PrintDialog1.PrinterSettings.FromPage Then

                    Else

                        ' Before the requested range, the locals are reset to their starting
                        ' values and the body runs again for the next page. This sheet is never
                        ' returned to the print system.
                        yPos = 0
                        count = 0
                        topMargin = 0
                        linesPerPage = 0
                        leftMargin = 10
                        topMarg = 50

                        'Work the next page before the requested range starts
                        GoTo NextPage
                    End If
                End If

            End If

        Catch ex As Exception
            MsgBox("PrintDocument1_PrintPage rtn failed: " & ex.ToString)
        Finally
            myPen.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the report line in the shared variable line for one record and adds that record to
    ''' the running statistics. Records under the print cutoff leave line as Nothing.
    ''' </summary>
    Public Sub Format_Print_Line()
        'The Formatting for the "main" variable (line$)
        '    takes place here

        Try

            'Here The PND Indicator for DIFF Value in line
            PND = ""
            PPND = ""
            PDIF = 0

            '****_____Assemble FC() Fields_____****
            '    Assemble all the Factor Values and then go on to
            '    do Boolean Select Statement tests to see if we are
            '    within parameters for inclusion/exclusion...also
            '    e.g. if factors = Range values.

            'First, Item - This Item is Mandatory
            '    Note: Always adjust for the double quote in the line
            If editorForm.ud_id_card_type <> 0 Then
                Export_Data(editorForm.ud_id_card_type, _
                            editorForm.ud_id_item_nr)
            End If
            ' The key column is left-aligned in 20 characters plus two spaces. LSet pads or
            ' truncates to 20.
            line = LSet(temp_export_field.ToString, 20) & "  "
            'Move the Key into the Line as a string

            'Second Item
            If editorForm.ud_factor1_card_type <> 0 Then
                Export_Data(editorForm.ud_factor1_card_type, _
                            editorForm.ud_factor1_item_nr)
            End If
            ' CDbl raises an exception for non-numeric text. The Catch below then reports it, and
            ' this record is left out of the report.
            FC_Double(2) = CDbl(temp_export_field)

            'Third Item
            If editorForm.ud_factor2_card_type <> 0 Then
                Export_Data(editorForm.ud_factor2_card_type, _
                    editorForm.ud_factor2_item_nr)
            End If
            FC_Double(3) = CDbl(temp_export_field)

            'Line numbers are simply a way of knowing
            '    Where we are in case of an Error
            'Development process only
16590:
            '***************************************************************
            '**********   Assemble Factor Values Processing   ***************
            '***************************************************************

            'One Record Processed - calculations are live from the start
            '    Key_Sequence
            KS = KS + 1

            'Zero Out Test Variables
            DNO = 0
            NUO = 0

            'Make tests for validation preference of Zeros from Univers
            '    Note: VLD1 and VLD2 where stored from ADB() Data!!!!!
            If FC_Double(2) <> -999999 Then

                'If the Validation Test Results match the
                'preference to allow zeros or not to keep record
                If VLD(1) = "YES" Or _
                    (VLD(1) = "NO " And FC_Double(2) <> 0) Then

                    'Don't forget to set the Processing Flag equal to True(-1)!!!!!!!
                    '    then stuff it in the Totals Variables

                    'Processing Flag - Good Record in Question
                    '    VLD1 is a variable from the ADB() Array
                    DNO = True


                    ' Sum and sum of squares are kept for the summary. For example, values 2 and 4
                    ' give TDENO 6 and F1OBS 20.
                    TDENO = TDENO + FC_Double(2)
                    F1OBS = F1OBS + (FC_Double(2) ^ 2)

                Else

                    'Format Tallys
                    INVF1 = INVF1 + 1

                End If

            End If

            If FC_Double(3) <> -999999 Then

                'If the Validation Test Results match the
                'preference to allow zeros or not to keep record
                If VLD(2) = "YES" Or _
                    (VLD(2) = "NO " And FC_Double(3) <> 0) Then

                    'Don't forget to set the Processing Flag equal to True(-1)!!!!!!!
                    '    then stuff it in the Totals Variables

                    'Processing Flag - Good Record in Question
                    '    VLD2 is a variable from the ADB() Array
                    NUO = True

                    TNUMO = TNUMO + FC_Double(3)
                    F2OBS = F2OBS + (FC_Double(3) ^ 2)

                Else

                    'Format Tallys
                    INVF2 = INVF2 + 1

                End If

            End If

            '*********************
            'This is the process for successful difference record
            'Do we have a Successful Difference record to process
            'Remember Processing Flags
            If DNO = True And NUO = True Then
                'Process this difference record
                VF12 = VF12 + 1

                'Here is the primary calculation
                DIFF = FC_Double(2) - FC_Double(3)

                '**************_____Update Live Data_____**************
                'Here we update Live Data that needs testing prior
                '    to print routine/formatting
                If editorForm.ud_diff_card_type > 0 Then
                    ' DIFF must be set before the write-back, and sel.Update follows it. Nothing
                    ' is written when there is no difference class or when allow_update is False.
                    If allow_update = True Then

                        'Difference Value Update
                        Update_Live_Data(editorForm.ud_diff_card_type, _
                                            editorForm.ud_diff_item_nr)

                        'The restriction bit that allows the update is only
                        '    for single record.  It doesn't impact the
                        '    range which needs to come out before calling
                        '    the update routine - here we stuff it quickly!!!
                        sel.Update()

                    End If
                End If

                '*************************

                '<><><><> ABS DEVIATION #(#)(#) <><><><>
                'These if/then tests figure out which absolute deviation that iteration
                '    of difference scores falls into.  This should mean which column
                '    the dreaded pound signs belong...how many are needed
                If Math.Abs(DIFF) > ADB(1) And Math.Abs(DIFF) <= ADB(2) Then

                    PND = "#"
                    AH1 = AH1 + 1

                ElseIf Math.Abs(DIFF) > ADB(2) And Math.Abs(DIFF) <= ADB(3) Then

                    PND = "##"
                    AH2 = AH2 + 1

                ElseIf Math.Abs(DIFF) > ADB(3) Then

                    PND = "###"
                    AH3 = AH3 + 1

                End If

                'DO IF - Check Divide Zero
                If FC_Double(2) = 0 Then
                    'If the First # =0, we have to get on
                    '    with our lives without crashing....
                    PDIF = 0

                Else
                    'Don't divide by zero - no records here are valid
                    PDIF = Math.Abs((DIFF / FC_Double(2)) * 100)

                    '<><><><><><><><><> Percent of First # <><><><><><><><><>
                    'Pound Signs relative to Percent Differences
                    'If Percent difference is in the ranges as per user inputs
                    '    then we put the correct # of Pound Signs in the line
                    '**************** Note that these IF/THEN variable settings
                    '    are needed so that we get the right number and kind
                    '    of # in the print line
                    If PDIF > PB(1) And PDIF <= PB(2) Then

                        PPND = "#"
                        PH1 = PH1 + 1

                    ElseIf PDIF > PB(2) And PDIF <= PB(3) Then

                        PPND = "##"
                        PH2 = PH2 + 1

                    ElseIf PDIF > PB(3) Then

                        PPND = "###"
                        PH3 = PH3 + 1

                    End If

                End If

16740:

                '***************************************************************
                '**********   Common Statistical Calculations   ****************
                '***************************************************************

                'Total Sum of the Absolute Difference
                TDIFF = TDIFF + Math.Abs(DIFF)

                'Total Sum of the Absolute Deviation Squared
                SDAD = SDAD + (DIFF ^ 2)

                'Total Sum of the Absolute Percent Deviation
                TPDIF = TPDIF + PDIF

                'Total Sum of the Absolute Percent Deviation Squared
                '    Note:  No Need to Go Here if Div by Zero
                '    Exiting this Do If
                If FC_Double(2) = 0 Then
                    GoTo ExitDoIf
                End If

                'Total Sum of the Absolute Percent Deviation Squared
                SDPD = SDPD + (PDIF ^ 2)

            Else
                'Processing Flags - Bad Record in Question - Scary!!!
            End If

ExitDoIf:
            '#################################################################################
            '###################__________________          *******************###############
            '###################__________________ BOTTOM  *******************###############
            '###################__________________ OF THE  *******************###############
            '###################__________________ IF/THEN *******************###############
            '###################__________________ BLOCK   *******************###############
            '#################################################################################

16790:
            '**********************************************************************
            'This is the formatting section of the Detail Print Line
            'sub-routine of Format_Print_Line()

            'IF Statement #14110
            'The Report doesn't print all lines - below Pcnt its not printed

            If editorForm.ud_print_pct <> 0 Then

                If PDIF < editorForm.ud_print_pct Then

                    line = Nothing
                    Exit Sub

                End If

            End If
            '***********************************************************************
            'Making it to this point, we are printing
            '    Provide Line Printed Count for Statistical Analysis that
            '    Can Alter the Report if number of lines is less than 20
            PctPrintCount = PctPrintCount + 1

            'Skill Keys 1 and 2 (Categories)
            '    These are Key Fields and there are always entries here
            '    UNLESS (correction) the value is being zeroed out.
            line = line & RSet(Format(FC_Double(2), "###,###,##0.00"), 24) & " "

            'FC_Double(3) = Skill Key 2 (Category)
            line = line & RSet(Format(FC_Double(3), "###,###,##0.00"), 24) & " "

            '#################################################################################
            '###################__________________          *******************###############
            '###################__________________ TOP     *******************###############
            '###################__________________ OF THE  *******************###############
            '###################__________________ IF/THEN*******************###############
            '###################__________________ BLOCK   *******************###############
            '#################################################################################
            'Difference Sub Block
            'If factors don't match on the criteria, don't calculate the difference
            If FC_Double(2) = -999999 Or _
               FC_Double(3) = -999999 Or _
               DNO = 0 Or _
               NUO = 0 Then

                'There are other conditions that exist as well to specifiy
                'that one of the values has been zeroed out or incorrectly
                'entered into the record.  Just skip the calculations.
                line = line & Space(19)

            Else
                '#################################################################################
                '###################__________________          *******************###############
                '###################__________________ BOTTOM  *******************###############
                '###################__________________ OF THE  *******************###############
                '###################__________________ IF/THEN *******************###############
                '###################__________________ BLOCK   *******************###############
                '#################################################################################

                'Difference - Always exists with 2 and 3 are good
                line = line & RSet(Format(DIFF, "###,###,##0.00"), 15) & Space(4)

            End If

            'PND = (VB) Pound Sign(s) for Difference Value
            line = line & LSet(PND, 4) & "   "

            '**************_____Do a Data Indicator_____*****************************
            'If both values are good then Pass the DIFF Value to Line
            If DNO = True And NUO = True Then
                ' "YES" plus four spaces and "NO" plus five spaces are both seven characters wide,
                ' so the columns stay aligned either way.
                line = line & "YES" & Space(4)
            Else
                line = line & "NO" & Space(5)
            End If

            '#################################################################################
            '###################__________________          *******************###############
            '###################__________________ TOP     *******************###############
            '###################__________________ OF THE  *******************###############
            '###################__________________ IF/THEN*******************###############
            '###################__________________ BLOCK   *******************###############
            '#################################################################################
            '<><><><><><><><><>  Percent of First Number  <><><><><><><><><><>
            If FC_Double(2) = -999999 Or _
                FC_Double(3) = -999999 Or _
                NUO = 0 Or _
                DNO = 0 Or _
                FC_Double(2) = 0 Then

                ' Ten blanks match the six-character percent plus its four spaces.
                line = line & Space(10)

            Else
                '#################################################################################
                '###################__________________          *******************###############
                '###################__________________ BOTTOM  *******************###############
                '###################__________________ OF THE  *******************###############
                '###################__________________ IF/THEN *******************###############
                '###################__________________ BLOCK   *******************###############
                '#################################################################################

                'Final Print Line Section for Pound Sign of Percent Points
                line = line & RSet(Format(PDIF, "##0.00"), 6) & Space(4)

            End If

            'Move the PPND Value into the Print Line
            line = line & LSet(PPND, 4) & "   "

            'If both values are good then Pass the DIFF Value to Line

16900:
            ' The second indicator is YES only when a percent could be computed, which means the
            ' first value is nonzero.
            If NUO And DNO And FC_Double(2) <> 0 Then
                line = line & "YES" & Space(4)
            Else
                line = line & "NO" & Space(5)
            End If

            If NUO And DNO And VLD1 And FC_Double(2) = 0 Then

                'We always leave the line out when
                '    the First number is zero
                INV12 = INV12 + 1


            End If

            Exit Sub

        Catch ex As Exception

            MsgBox("Format_Print_Line rtn failed: " & ex.ToString)
            line = Nothing

        End Try

    End Sub

#End Region

End Class
