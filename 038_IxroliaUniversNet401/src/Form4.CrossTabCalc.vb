Imports System.Drawing.Printing

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    Private form1 As Form1
    '======================================= Call Selfil Rtns Vars =========================================================
    '====================================================================================================================
    '======================================================================================================================
    '====================================================================================================================
    '====================================================================================================================
    '

    Private Sub Populate_gb_ct()

        Try
            '==========================================================
            '= create the selfil_card_type array entries and     
            '=  set the corresponding checkbox as true if the routing 
            '=  number is found in the selfil_card_type array's entrie(s).
            '==========================================================

            cb_ct1.Checked = False
            cb_ct2.Checked = False
            cb_ct3.Checked = False
            cb_ct4.Checked = False
            cb_ct5.Checked = False
            cb_ct6.Checked = False
            cb_ct7.Checked = False
            cb_ct8.Checked = False
            cb_ct9.Checked = False

            ' The five card types sit at positions 105 to 109, and Asc takes the character code as
            ' the number. Codes outside 1 to 9 check no box.
            selfil_card_type(0) = Asc(Mid$(temp_selfil_line, 105, 1))
            check_ct(Asc(Mid$(temp_selfil_line, 105, 1)))
            selfil_card_type(1) = Asc(Mid$(temp_selfil_line, 106, 1))
            check_ct(Asc(Mid$(temp_selfil_line, 106, 1)))
            selfil_card_type(2) = Asc(Mid$(temp_selfil_line, 107, 1))
            check_ct(Asc(Mid$(temp_selfil_line, 107, 1)))
            selfil_card_type(3) = Asc(Mid$(temp_selfil_line, 108, 1))
            check_ct(Asc(Mid$(temp_selfil_line, 108, 1)))
            selfil_card_type(4) = Asc(Mid$(temp_selfil_line, 109, 1))
            check_ct(Asc(Mid$(temp_selfil_line, 109, 1)))
            '===================================
        Catch ES As System.Exception
            MsgBox("Populate_gb_ct rtn failed: " & ES.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' This is a late-bound comparison on an Object, and only the values 1 to 9 check a box.
    ''' </summary>
    Private Sub check_ct(ByVal ct As Object)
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
    Private Sub Populate_gb_cn()
        Try

            '==========================================================
            '= create the selfil_card_numbers array entries and    
            '= set the corresponding radio as to which
            '= checkbox is checked indicating if all the desired
            '= cards are selected or only one (select card #)
            '==========================================================

            selfil_card_nr(0) = Asc(Mid$(temp_selfil_line, 123, 1))
            'If all the card numbers are selected for all the selected card types,
            '  then there is a zero in the card number area (char position 122 (debug)).
            'So you bet a zero and the radio button "All" is checked, otherwise if a valid 
            '  number is found it is a selected card when of the selected card types.  In 
            '  this case it would not be all the cards of the valid selected card type(s).
            '==========================================================

            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True
            End If

        Catch ES As System.Exception
            MsgBox("Populate_gb_cn rtn failed: " & ES.ToString)
        End Try

    End Sub
    Private Sub Populate_lb_selfil_access_key()
        Try

            ' The key number is the two bytes at 43, low byte first. Codes from 9 upward all show the same
            ' text.
            selfil_access_key = Asc(Mid$(temp_selfil_line, 43, 1)) + Asc(Mid$(temp_selfil_line, 44, 1)) * 256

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

        Catch ES As System.Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & ES.ToString)
        End Try
    End Sub
    Private Sub Populate_selfil_srch_info()
        Dim relation_ctrl As Byte
        Dim i As Integer
        Dim textline As String
        Dim ES As System.Exception
        Try

            '======================================================================================================================
            'Note:  This routine sets up the listbox (ListBox2) containing up to 5 search criteria.  It first calls a
            '       subroutine (below) to populate the data array of database variables containing these search criteria.
            '       It then concatenates this data into the display line that is received by the listbox for each of the
            '       five possible search criteria.  This is done in a loop that examines the card type field and exits when
            '       a zero is found (ie. there are no more criteria).
            '=======================================================================================================================
            Call Populate_lb_selfil_srch_criteria()
            ListBox2.Items.Clear()
            ListBox2.BeginUpdate()
            '===========================================================
            'the card type is zero (no more criteria exist; we are done)
            '=============================================================
            'set the initial value for the index. Also here I use a 
            '  For-Next loop instead of a Do While because the looping
            '	 control is a long range indexed array, so hence it's
            '	 use in the condition allows it to set a default rang
            '	 and assign a value that the enumerator i can count up with.
            For i = 0 To 4
                textline = Nothing
                ' The first zero card type ends the list, so later slots are not shown even if
                ' they are filled.
                If selfil_srch_card_type(i) = 0 Then Exit For
                '
                textline = Format(selfil_srch_card_type(i), "0") & " " &
                   sel.card_names(selfil_srch_card_type(i) - 1) & "  " &
                   Format(selfil_srch_item_nr(i), "000") & " " &
                   sel.field_names((selfil_srch_card_type(i) - 1), (selfil_srch_item_nr(i) - 1)) & "  "
                Select Case selfil_srch_condition(i)
                    Case 1
                        textline = textline & "=  "
                    Case 2
                        textline = textline & "<> "
                    Case 3
                        textline = textline & ">  "
                    Case 4
                        textline = textline & "<  "
                    Case 5
                        textline = textline & ">= "
                    Case 6
                        textline = textline & "<= "
                    ' Unknown condition codes still add three spaces so the search string stays in
                    ' the same column.
                    Case Else
                        textline = textline & "   "
                End Select
                textline = textline & WipeOut(selfil_srch_string(i)) & " "
                ''         4. (22) Get the logical connector            
                relation_ctrl = selfil_srch_relation(i) And 7
                Select Case relation_ctrl
                    Case 0
                        textline = textline & "End"
                    Case 1
                        textline = textline & "And"
                    Case 2
                        textline = textline & "Or "
                End Select
                ''         4. (23) Put data into the listbox 
                ListBox2.Items.Add(textline)
            Next i
            ListBox2.EndUpdate()

            '=============================================================
        Catch ES
            MsgBox("Populate_selfil_srch_info rtn failed: " & ES.ToString)
        End Try
    End Sub
    Private Sub Populate_lb_selfil_srch_criteria()
        Dim ES As System.Exception
        Dim criteria_index
        Try
            '================================================================================
            '= Each line of criteria contains (starting in 1 char position in the out string):
            '=============================================================================================================================
            '  ch  byte-nr description 
            '  --- ------- --------------------------------------------------------------
            '===================================================================================================================================
            ' '134 (11)    X Search criterion 1 Not used         
            ' '135 (11) . ' Search criterion 1 Card type         
            ' '136 (11) . ' Search criterion 1 Relation Field 
            ' '137 (11) . ' Search criterion 1 compare Field    
            ' '138 (11) . ' Search criterion 1 logical operator 
            ' '139 (11) . ' Search criterion 1 logical connector
            ' '140 (11) . ' Search criterion 1 search string            
            ' '168 (1)  X FILLER                                
            '===================================================================================================================================
            'next 4 lines (all same as 1st line with byte positions displaced
            '===================================================================================       
            ' '0<(11)    X Search criterion 1 Not used                       
            ' '1<(11) . ' Search criterion 1 Card type                       
            ' '2<(11) . ' Search criterion 1 Relation Field                  
            ' '3<(11) . ' Search criterion 1 compare Field                   
            ' '4<(11) . ' Search criterion 1 logical operator                
            ' '5<(11) . ' Search criterion 1 logical connector               
            ' '6<(11) . ' Search criterion 1 search string                   
            ' '34 (1)<X FILLER                                               
            '===================================================================================


            For criteria_index = 0 To 4
                ' Each criterion takes 33 characters, and the first one's card type is at 136 (Mid
                ' is 1-based). For criteria_index 4 the card type is at 268 and the 29-character
                ' string ends at 300. On a shorter line Asc receives an empty string and raises an
                ' error, which ends the routine in the Catch.
                selfil_srch_card_type(criteria_index) = Asc(Mid$(temp_selfil_line, ((criteria_index * 33) + 136), 1))
                selfil_srch_item_nr(criteria_index) = Asc(Mid$(temp_selfil_line, ((criteria_index * 33) + 137), 1))
                selfil_srch_condition(criteria_index) = Asc(Mid$(temp_selfil_line, ((criteria_index * 33) + 138), 1))
                selfil_srch_relation(criteria_index) = Asc(Mid$(temp_selfil_line, ((criteria_index * 33) + 139), 1))
                selfil_srch_string(criteria_index) = Mid$(temp_selfil_line, ((criteria_index * 33) + 140), 29)
            Next criteria_index

        Catch ES
            MsgBox("Populate_lb_srch_lines rtn failed: " & ES.ToString)
        End Try
    End Sub

    Private Sub Populate_Rest_Of_Form()

        Dim oList As New List(Of String)

        ' There are at most 15 cross-tab lines, and the first one with vertical card type 0 ends
        ' the list.
        For K = 1 To 15
            ' ul is set before the call, and the ud_ fields are read only after it.
            form1.ul = K
            Call editorForm.Update_UD_Items_From_Table()

            If editorForm.ud_vertical_card_type = 0 Then Exit For

            oList.Add((K.ToString("000") & Space(3) & sel.field_names(editorForm.ud_vertical_card_type - 1, editorForm.ud_vertical_item_nr - 1) & Space(3) & _
                       sel.field_names(editorForm.ud_horizontal_card_type - 1, editorForm.ud_horizontal_item_nr - 1) & Space(3) & _
                       sel.field_names(editorForm.ud_statistics_card_type - 1, editorForm.ud_statistics_item_nr - 1)))
        Next K

        ' Lines are collected first and added with one AddRange call instead of one Add per line.
        ListBoxCrossTabs.Items.AddRange(oList.ToArray)


    End Sub
    Private Sub Process_Start_Button()
        Dim brk_nr As Integer
        Dim result As DialogResult
        Try

            '===================================================================================
            '       Preset Pointers and Counters
            TTLINE = 0
            '==========i========
            'LOAD CROSSTAB BREAK INFO
            For J = 1 To 15
                form1.ul = J
                Call editorForm.Update_UD_Items_From_Table()
                CtPos(J, 1) = editorForm.ud_vertical_card_type
                CrdNum(J, 1) = editorForm.ud_vertical_card_type
                ' The line with card type 0 is not counted, so TTLINE ends as the number of filled
                ' lines, 0 to 15.
                If CrdNum(J, 1) = 0 Then Exit For
                TTLINE = TTLINE + 1
                ItmNum(J, 1) = editorForm.ud_vertical_item_nr
                ItmNam(J, 1) = sel.field_names(editorForm.ud_vertical_card_type - 1, editorForm.ud_vertical_item_nr - 1)
                Typ(J, 1) = sel.nf_type(editorForm.ud_vertical_card_type - 1, editorForm.ud_vertical_item_nr - 1)

                ' There are seven vertical break slots (Brks(1, J, 1 to 7)) and six horizontal
                ' ones (Brks(2, J, 1 to 6)). Modify_Last_Break_Point depends on these top slots.
                For brk_nr = 0 To 6
                    Brks(1, J, brk_nr + 1) = editorForm.ud_vertical_break(brk_nr)
                Next brk_nr

                CtPos(J, 2) = editorForm.ud_horizontal_card_type
                CrdNum(J, 2) = editorForm.ud_horizontal_card_type
                ItmNum(J, 2) = editorForm.ud_horizontal_item_nr
                ItmNam(J, 2) = sel.field_names(editorForm.ud_horizontal_card_type - 1, editorForm.ud_horizontal_item_nr - 1)
                Typ(J, 2) = sel.nf_type(editorForm.ud_horizontal_card_type - 1, editorForm.ud_horizontal_item_nr - 1)

                For brk_nr = 0 To 5
                    Brks(2, J, brk_nr + 1) = editorForm.ud_horizontal_break(brk_nr)
                Next brk_nr

                CtPos(J, 3) = editorForm.ud_statistics_card_type
                CrdNum(J, 3) = editorForm.ud_statistics_card_type
                ItmNum(J, 3) = editorForm.ud_statistics_item_nr
                ItmNam(J, 3) = sel.field_names(editorForm.ud_statistics_card_type - 1, editorForm.ud_statistics_item_nr - 1)
                Typ(J, 3) = sel.nf_type(editorForm.ud_statistics_card_type - 1, editorForm.ud_statistics_item_nr - 1)

                Rename(J) = WipeOut(Mid(form1.univers_index_line(form1.ul), 395, 30))
                Tnum = Format(sel.selfil_mods.SelfilTable, "000")
                ' This string has seven characters. Each position is overwritten in place by the
                ' first character of the matching ud_frequency entry, and the length stays 7.
                Rtyp(J) = "1      "

                For brk_nr = 0 To 6
                    Mid(Rtyp(J), brk_nr + 1, 1) = editorForm.ud_frequency(brk_nr)
                Next brk_nr
            Next J

            ' All counts and statistics are finished before the print or preview dialog is shown.
            Call Calc_Cross_Tab_Vals()

            K = 0

            '=========================================================
            print_page_count = 1        ' reset print_page_count to 1 when you change reports.
            line_count = 1              'the btn_start_click sub "currently" sets 'print_page_count' and 'line_count' to 1
            what_page_am_i_on = 1       'set the page counter to 1 as the preset value.
            do_i_print_this_page = True 'set the default condition to true.

            '=========================================================

            PrintDialog1.AllowSomePages = True
            PrintDialog1.ShowHelp = True     'display a print Help button on the print dialog

            PrintDialog1.Document = PrintDocument1
            'define PrintDoculent name displayed in the Windows Printing Queue
            PrintDocument1.DocumentName = "Univers"

            'set the paper orientation to landscape or portrait
            If set_landscape = True Then
                PrintDocument1.DefaultPageSettings.Landscape = True
            Else
                PrintDocument1.DefaultPageSettings.Landscape = False
            End If
            ''Font style to use for printing the report
            printFont = New System.Drawing.Font("Courier New", 7)

            If doing_preview = True Then
                ' The record file is closed only after Calc_Cross_Tab_Vals has read all records.
                sel.Close()
                PrintPreviewDialog1.Document = PrintDocument1
                PrintPreviewDialog1.SetDesktopLocation(0, 0)
                PrintPreviewDialog1.ShowDialog()

            Else
                result = PrintDialog1.ShowDialog
                If result = Windows.Forms.DialogResult.OK Then
                    '=================
                    sel.Close()
                    PrintDocument1.Print()
                    Button_Start.Enabled = False 'added this as an option to disable the start button after printing so that second printing
                    '                            'cycle does not cause that runtime error #constant.
                    '=================
                End If
            End If
            '=========================================================
            ProgressBar1.Visible = False

            'this section better resets the contents of the print dialog box
            PrintDialog1.PrinterSettings.FromPage = 0
            PrintDialog1.PrinterSettings.ToPage = 0
            PrintDialog1.PrinterSettings.PrintRange = PrintRange.AllPages

        Catch ES As System.Exception
            MsgBox("Process_Start_Button rtn failed: " & ES.ToString)
        End Try
    End Sub

    Private Sub Calc_Cross_Tab_Vals()

        ALLDONE = 0
        For A = 1 To 15
            For H = 1 To 3
                ' Each data field starts as 30 NUL characters, which Val reads as 0.
                Data(A, H) = StrDup(30, vbNullChar)
                NoStat(A, H) = 0 '-------------- using cell for N/A only (N/A values are not accumulated in Sum, SS, MeanI STDI arrays)
                Swj11(A, H) = 0 '------------- initialize total cells for break A Variable and Columns (B Variable)
                Datf(A, H) = 0
                Sum(A, H) = 0 '------------- Initialize Sum (A) values
                Ss(A, H) = 0 '------------- initialize sum of squares
                Sp(A) = 0 '------------- Initialize Sum of products for Corr Calculations
                Cases(A) = 0 '------------- Initialize number of records accumulated into Statistics for Row (N and Q Reports)
                Stdf(A, H) = 0 '------------- Initialize Standard Deviation error flag for Row
                Corf(A) = 0 '------------- Initialize Correlation Error Flag for Row
                NoCorrf(A) = 0 '------------ Initialize Row A "No Correlation" Flag
                LowValue3(A) = 0
                HighValue3(A) = 0
                TotSum3(A) = 0
            Next H
            ' Rows 1 to 6 and columns 1 to 5 cover the most cells Swj11 allows. Seven vertical
            ' slots give 6 rows, and six horizontal slots give 5 columns.
            For I = 1 To 6
                Rfreq(A, I) = 0
                RowSum3(A, I) = 0
                For J = 1 To 5
                    Freq(A, I, J) = 0 '------------- initialize array for accumulation of frequencies
                    Cfreq(A, J) = 0
                    Sum3(A, I, J) = 0
                    ColSum3(A, J) = 0
                Next J
            Next I
        Next A

        Recount = 0 '-------------- >>>>>>>Reset record counters.        <<<<<<<<<<<
        NORC = 0
        ' This must run before the records are read. It sets Swj11, which gives TotCell for every
        ' record, and it moves each top break next to the last filled slot.
        Call Modify_Last_Break_Point()

        CntSelFilCalls = 0

        Call Get_SelFil_Data()

        Call Calc_Factor_Line_Stats()

    End Sub
    Private Sub Modify_Last_Break_Point()
        'This routine builds the break arrays correctly in order to calculate totals for a cards data
        'that has unknown values as the last data value within a break.  It locates the last data value
        'within a break, stores it in the last break variable in the break array and then replaces it with
        'blanks for proper total cell calculations.  The routine stores the value within the Swj11 array
        'for latter use in setting the correct number of total cells.
        'At the conclusion of the routine the highest number of break values is contained in the break
        'variable that contained the unknown value.

        'K=each statement number
        'J = each break row in the break array
        'Brks(J, K, 6 or 7) = last positive break point value

        For K = 1 To TTLINE 'go to each location of the report

            '***************Update 7/29/2005*************************
            ' The editor keeps the breaks at the front: its top break goes to slot 7 (6 across).
            For J = 6 To 2 Step -1
                If Brks(1, K, 7) = Nothing And Brks(1, K, J) <> Nothing Then Brks(1, K, 7) = Brks(1, K, J) : Brks(1, K, J) = Nothing
            Next J
            For J = 5 To 2 Step -1
                If Brks(2, K, 6) = Nothing And Brks(2, K, J) <> Nothing Then Brks(2, K, 6) = Brks(2, K, J) : Brks(2, K, J) = Nothing
            Next J
            If Brks(1, K, 7) = Nothing Then
                Swj11(K, 1) = 1         'set total cells for break A variable to one
            Else
                ' Example: vertical breaks "0", "100", "200" sit in slots 1 to 3 and "999" in slot
                ' 7. Slot 4 is the first blank, so it receives "999", slot 7 is cleared and
                ' Swj11(K, 1) becomes 4. That gives TotCell 3 rows: 0-100, 100-200 and 200-999.
                For J = 2 To 6
                    If Brks(1, K, J) = Nothing Then
                        Brks(1, K, J) = Brks(1, K, 7)   ' move rh break to lh blank break
                        Brks(1, K, 7) = Nothing         ' move the lh break to the rh break
                        Swj11(K, 1) = J                 'set total cells for break A variable to its highest break
                        GoTo confirm_vertical_variables
                    End If
                Next J
                Swj11(K, 1) = 7         'if jth loop = 7, set correct total cells to 7 for break A variable
            End If

confirm_vertical_variables:

            ' Break B works the same way with slot 6 as the top, giving at most 5 columns.
            If Brks(2, K, 6) = Nothing Then
                Swj11(K, 2) = 1         'set total cells for break B variable to one
            Else
                For J = 2 To 5
                    If Brks(2, K, J) = Nothing Then
                        Brks(2, K, J) = Brks(2, K, 6)   ' move rh break to lh blank break
                        ' The vacated slot gets 30 NUL characters, not Nothing, so the = Nothing
                        ' test no longer sees it as blank.
                        Brks(2, K, 6) = StrDup(30, Chr(0))           ' move the lh break to the rh break
                        Swj11(K, 2) = J                 'set total cells for break B variable to its highest break
                        GoTo ok
                    End If
                Next J
                Swj11(K, 2) = 6         'if jth loop = 6, set correct total cells to 6 for break B variable
            End If
ok:
        Next K
        '********************** Rev. 8/15/2005 *********************************

    End Sub


    Private Sub Get_SelFil_Data()
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        progress_bar_max_set = False
        Do
            EOFile = sel.Read(b_processed_count, b_max_base_rcds)

            If EOFile = False Then
                ' Maximum is taken once, from the first record that is read.
                If progress_bar_max_set = False Then
                    progress_bar_max_set = True
                    ProgressBar1.Maximum = b_max_base_rcds
                End If
                ProgressBar1.Value = b_processed_count
                Call Process_Record_Fields_by_Data_Type()
            End If

        Loop Until EOFile = True
        '=========================================================
        'at the end of the file let's make sure our count is up with the current record being processed
        'in case the exact count differs from the max count set on the progress bar.

        If b_processed_count < ProgressBar1.Maximum Then ProgressBar1.Value = b_processed_count

        '=========================================================
    End Sub
    ''' <summary>
    ''' Takes the factors of every defined cross tab from the current record, then adds the record
    ''' to that tab's statistics. A factor whose card the record lacks is marked with Datf -1.
    ''' </summary>
    Private Sub Process_Record_Fields_by_Data_Type()
        Recount = Recount + 1
        For K = 1 To TTLINE
            For H = 1 To 3
                Datf(K, H) = 0
                If CrdNum(K, H) <> 0 Then
                    If sel.DBuf(CrdNum(K, H)) = Nothing Then
                        Datf(K, H) = -1
                    Else
                        Export_Data(CrdNum(K, H), ItmNum(K, H))
                        Data(K, H) = temp_export_field
                    End If
                End If
            Next
            Call Calc_Record_Stats()
        Next
    End Sub
    Private Sub Calc_Record_Stats()

        ' Compute Percentages if report is an N or Q type at Individual Card Recors
        ' Compute Cross Tab Row and Column Totals (Actually the Tab Totals)
        ' Compute Number of No Stat Values in case we need a No Statistics message for Means, Std, etc
        Dim ES As System.Exception

        Try
            ' A Datf value of -1 for either variable skips the record entirely.
            If Datf(K, 1) = -1 Or Datf(K, 2) = -1 Then Exit Sub

            ' Typ 1 marks a string variable: its breaks are matched as text and it is left out of
            ' Sum, Ss and Sp.
            If Typ(K, 1) = 1 Then NoStat(K, 1) = -1
            If Typ(K, 2) = 1 Then NoStat(K, 2) = -1

            '           Set Row ( Break A) for RC (Individual record frequencies)
            TotCell = Swj11(K, 1) - 1
            H = 1
            If Typ(K, 1) = 1 Then
                Call Set_Pointer_on_Hit_1()
                If hit = False Then Exit Sub ' Go get another data record
            Else                                    '   numeric variables will have the same comparison but need conversion first
                Call Set_Pointer_on_Hit_2()
                If hit = False Then Exit Sub
            End If
            Row = RC

            '           Set Column (Break B) for RC (Individual record frequencies)
            TotCell = Swj11(K, 2) - 1
            H = 2
            If Typ(K, 2) = 1 Then
                Call Set_Pointer_on_Hit_1()
                If hit = False Then Exit Sub
            Else
                Call Set_Pointer_on_Hit_2()
                If hit = False Then Exit Sub
            End If
            column = RC

            ' A record reaches here only when both its row and its column hit. Cases therefore
            ' counts the records inside the table and serves as n for all three variables.
            Freq(K, Row, column) = Freq(K, Row, column) + 1
            Cases(K) = Cases(K) + 1
            ' Val reads only a leading number, so a field without one counts as 0.
            Factor3 = Val(Data(K, 3))
            Sum3(K, Row, column) = Sum3(K, Row, column) + Factor3
            TotSum3(K) = TotSum3(K) + Factor3
            ' The first case in the table sets LowValue3 and HighValue3; later ones widen them.
            If Cases(K) = 1 Then LowValue3(K) = Factor3 : HighValue3(K) = Factor3
            If Factor3 < LowValue3(K) Then LowValue3(K) = Factor3
            If Factor3 > HighValue3(K) Then HighValue3(K) = Factor3
            ' H = 3 is the statistics variable. Its NoStat is never set to -1 here, so it is
            ' always summed.
            For H = 1 To 3

                If NoStat(K, H) <> -1 Then
                    Sum(K, H) = Sum(K, H) + Val(Data(K, H))
                    Ss(K, H) = Ss(K, H) + (Val(Data(K, H)) ^ 2)
                End If

22200:
            Next H

            If NoStat(K, 1) = -1 Or NoStat(K, 2) = -1 Then Exit Sub
            ' The product sum is kept only when both A and B are numeric.
            Sp(K) = Sp(K) + (Val(Data(K, 1)) * Val(Data(K, 2)))

        Catch ES
            MsgBox("Calc_Record_Stats rtn failed: " & ES.ToString)
        End Try
    End Sub

    Private Sub Set_Pointer_on_Hit_1()
        'This rtn determines if a cards data value "is less than" or 
        '   											"equal" to any of the possible break values in the table.  
        '												Its purpose is to search the break array rows (Brks(H,K,RC)) until a "Hit" is obtained or 
        '													the cells totla no is exceeded.

        For RC = 1 To TotCell
            ' This is the same half-open test as Set_Pointer_on_Hit_2, but on the raw strings, so
            ' the order is by characters: "9" sorts above "10".
            If Brks(H, K, RC) <= Data(K, H) And Brks(H, K, RC + 1) > Data(K, H) Then
                hit = True
                Exit Sub
            End If
        Next RC
        hit = False
    End Sub
    Private Sub Set_Pointer_on_Hit_2()
        'This rtn determines if a cards data value "is equal to or greater than"
        '   or "less than" any of the possible break values in the table.  
        '		Its purpose is to search the break array rows (Brks(H,K,RC)) until a "Hit" is obtained or 
        '  		the cells total no is exceeded.
        '	
        For RC = 1 To TotCell
            ' A numeric value lands in row RC when Brks(RC) <= value < Brks(RC + 1). With breaks
            ' 0, 100, 200 and TotCell 2, the value 100 goes to row 2. The value 200, or anything
            ' above it, gets no hit, so the record is not counted.
            If ((Val(Data(K, H)) >= Val(Brks(H, K, RC))) And (Val(Data(K, H)) < Val(Brks(H, K, RC + 1)))) Then
                hit = True
                Exit Sub
            End If
        Next RC
        hit = False
    End Sub
    Private Sub Calc_Factor_Line_Stats()
        '      Compute final Means in array Mean
        '      Compute Standard Deviations in arrary Std
        Dim ES As System.Exception
        Try

            For K = 1 To TTLINE

                Call Calc_Row_and_Column_Totals()

                '           Calc Mean and Standard Deviations

                For H = 1 To 3  ' Break B values

                    If NoStat(K, H) <> -1 Then ' calculate means for the first 2 cells  only

                        ' With fewer than two cases the n - 1 divisor would be zero. One case
                        ' leaves Mean equal to that value, and zero cases leave it 0.
                        If Cases(K) < 2 Then
                            Mean(K, H) = Sum(K, H)
                            Std(K, H) = 0

                        Else

                            ' This is the sample standard deviation from the running sums. For
                            ' values 2, 4, 6, Sum is 12, Ss is 56 and Cases is 3, so Mean is 4,
                            ' Div is 56 - 48 = 8 and Std is Sqrt(8 / 2) = 2.
                            Mean(K, H) = Sum(K, H) / Cases(K)
                            Div = (Ss(K, H) - (Cases(K) * (Mean(K, H) ^ 2)))
                            ' Rounding in Ss can drive Div slightly below zero. The line is
                            ' flagged in Stdf instead of taking the square root of a negative
                            ' number.
                            If Div < 0 Then
                                Stdf(K, H) = -1
                            Else
                                Std(K, H) = Math.Sqrt(Div / (Cases(K) - 1))

                            End If

                        End If
                    End If

25070:
                Next H

                ' A string (Typ 1) variable has no sums, so no correlation is computed for this
                ' line.
                If NoStat(K, 1) = -1 Or NoStat(K, 2) = -1 Then
                    NoCorrf(K) = -1
                    Continue For

                End If

                ' A zero deviation would divide by zero below.
                If Std(K, 1) = 0 Or Std(K, 2) = 0 Or Cases(K) <= 1 Then
                    Corf(K) = -1
                    Continue For
                End If


                ' This is the Pearson correlation from the same sums. For x = 1, 2, 3 and y = 2,
                ' 4, 6, Sp is 28 and the means are 2 and 4, so (28 - 24) / (2 * 1 * 2) = 1.
                Corr(K) = (Sp(K) - Cases(K) * Mean(K, 1) * Mean(K, 2)) / ((Cases(K) - 1) * Std(K, 1) * Std(K, 2))

                ' Rounding can push the result just past plus or minus 1, so it is clamped to the
                ' valid range.
                If Corr(K) > 1 Then
                    Corr(K) = 1
                ElseIf Corr(K) < -1 Then
                    Corr(K) = -1
                End If

            Next K

25100:
        Catch ES
            MsgBox("Calc_Factor_Line_Stats rtn failed: " & ES.ToString)
        End Try
    End Sub

    Private Sub Calc_Row_and_Column_Totals()

        'This rtn adds all frequeny cells of  a cell value X (all totals of the same value - fan in)
        '	program may not have to make this last available check.  But it does now 
        '
        For J = 1 To Swj11(K, 1) - 1       'Break A values
            For I = 1 To Swj11(K, 2) - 1       'Break B values
                Rfreq(K, J) = Rfreq(K, J) + Freq(K, J, I)
                RowSum3(K, J) = RowSum3(K, J) + Sum3(K, J, I)
            Next I
        Next J
        For I = 1 To Swj11(K, 2) - 1       'Break B values
            For J = 1 To Swj11(K, 1) - 1       'Break A values
                Cfreq(K, I) = Cfreq(K, I) + Freq(K, J, I)
                ColSum3(K, I) = ColSum3(K, I) + Sum3(K, J, I)
            Next J
        Next I
    End Sub
End Class
