' Displays one stored selection record by decoding fixed character positions of its text into
' check boxes, radio buttons, text boxes and a criteria list. On load the record is copied into
' temp_selfil_line and the current selfil_mods values are written over it. Only then does
' Populate_Selfil_Info run, because every Populate routine reads that copy. A hidden Form2 loads
' the universe data file so ListBox1 can list its table entries, and Selfil supplies the card and
' field names that label each search criterion. Start passes the same Selfil object to a new Form3
' report window, and closing returns focus to the main menu form and refreshes its list.
Option Explicit On

Imports System.IO
Imports Ixrolia.Univers.Universal.Routines
Imports Ixrolia.Univers.Selfil
Imports Ixrolia.Univers.Prttbl
Imports Ixrolia.Univers.Chtfil

Public Class Form4

    Private form1 As Form1
    Private editorForm As Form2
    Private reportForm As Form3
    Private sel As Selfil
    ''' <summary>
    ''' Working copy of sel.selfil_rec with the key number, low key, high key and finds count
    ''' overwritten from selfil_mods; all decoding below reads this copy rather than the original
    ''' record.
    ''' </summary>
    Private temp_selfil_line As String
    ''' <summary>
    ''' Holds the chained record text, or 305 NUL characters when no chained table is set.
    ''' </summary>
    Private temp_chain_selfil_line As String

    Private selfil_access_key As Short

    Private selfil_low_value As String
    Private selfil_high_value As String

    ''' <summary>
    ''' Receives the five card type bytes at positions 105 to 109; only element 0 of selfil_card_nr
    ''' is filled, from position 123.
    ''' </summary>
    Dim selfil_card_type(4) As Byte
    Dim selfil_card_nr(12) As Byte

    ''' <summary>
    ''' Parallel arrays, one slot per search criterion (indexes 0 to 4), filled by
    ''' Populate_lb_selfil_srch_criteria and read back by Populate_selfil_srch_info.
    ''' </summary>
    Dim selfil_srch_card_type(4) As Byte
    Dim selfil_srch_item_nr(4) As Byte
    Dim selfil_srch_condition(4) As Byte
    Dim selfil_srch_relation(4) As Byte
    Dim selfil_srch_string(4) As String

    Private selfil_nr_of_finds As Short

    Private selfil_read_write_flag As Byte
    '----------------------------------------------------------------------------
    Dim doing_preview As Boolean

    Dim what_page_am_i_on = 1
    Dim do_i_print_this_page As Boolean = True
    Dim time_to_do_final_totals As Boolean
    Dim FactorType As Byte
    Dim which_summary_to_print As Integer
    Dim which_break_am_i_on As Integer
    Dim DateItem As Integer
    '------------------------------------------------------------------------
    Dim ppcnt, MaxPcnt As Integer
    Dim found_duplicate_storage As Boolean
    '------------------------------------------------------------------------

    Public Sub New(ByVal f As Form1, ByVal s As Selfil.SelfilParms)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.form1 = f        ' refer to Main Menu Form 
        ' This Form2 is never shown here; it only loads and holds the universe data arrays that
        ' Populate_List_Box1 walks.
        Me.editorForm = New Form2(f, False)    ' create Univers Data Thingy from Main Menu Form 
        Me.sel = New Selfil(f.rtn, s)

    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            temp_selfil_line = sel.selfil_rec

            ' Rates of 0 or 1 both mean every record, so the text box is cleared; 2 or more is
            ' shown as the sample interval.
            If sel.selfil_mods.SampleRate < 2 Then
                rb_sample_rate_all.Checked = True
                txt_sample_rate_2_32767.Text = Nothing
            Else
                rb_sample_rate_2_32767.Checked = True
                txt_sample_rate_2_32767.Text = CStr(sel.selfil_mods.SampleRate)
            End If

            If sel.selfil_mods.ChainedTable = 0 Then
                rb_chain_to_table_none.Checked = True
                txt_chain_to_table_entry.Text = Nothing
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = CStr(sel.selfil_mods.ChainedTable)
                temp_chain_selfil_line = sel.selfil_chain
            End If

            ' The Mid statement replaces characters in place without changing the string length,
            ' so each value lands at its fixed 1-based position. KeyNumb goes to 43-44 low byte
            ' first, which is where Populate_lb_selfil_access_key reads it back.
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            Mid(temp_selfil_line, 301, 2) = Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Mid(temp_selfil_line, 43, 2) = Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)

            ' The file id is the prefix plus the number padded to three digits, so 5 gives
            ' U121N005, appended directly to data_path.
            editorForm.univers_data_file_id = "U121N" & Format(form1.ul, "000")
            editorForm.univers_data_pathfile = form1.data_path & editorForm.univers_data_file_id
            editorForm.Load_Table()              ' load up universe data arrays expects pathfilename 

            Populate_List_Box1()    ' fill the list box with data

            Populate_Selfil_Info()

            ' The number format includes a trailing space, so table 7 reads "007 " followed by the
            ' first 40 characters of the unmodified record in proper case.
            gb_selfil_selection.Text = "Selfil Selection = " & Format(sel.selfil_mods.SelfilTable, "000 ") & StrConv(Mid(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)

        Catch ex As Exception
            MsgBox("Form4_Load rtn failed: " & ex.ToString)
            Exit Sub
        End Try
    End Sub

    Private Sub Form4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        form1.Activate()         ' prevent the form1 from leaving because form4 is  displayed

        form1.Populate_List_Box()        ' fill the list box with data

    End Sub


    Private Sub Button_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Start.Click

        doing_preview = False

        '-------------------------------------------------------------------

        reportForm = New Form3(form1, sel, CheckBoxAverages.Checked, rb_view_results_yes.Checked)

        ' The report is owned by the main menu form rather than this one, so closing this form
        ' does not close the report.
        Me.form1.AddOwnedForm(reportForm)
        reportForm.Show()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click

        Me.Close()
    End Sub
    '--------------------------------------------------------------------------------
    Sub Populate_List_Box1()
        Try
            ListBox1.BeginUpdate()  ' Prevents control from drawing until the EndUpdate method is called

            '  do not put data into listbox if univers file is empty n/a blank 
            For editorForm.ud = 1 To editorForm.univers_data_max_tables
                ' Listing stops at the first empty slot; comparing a String to Nothing with = is
                ' also true for an empty string, so an empty entry ends the list as well.
                If editorForm.univers_data(editorForm.ud) = Nothing Then Exit For
                ' Each table entry stores its field size as the character code at position 44 and
                ' its starting position at 46; the row shows bytes 1 and 2 as numbers, then the
                ' text at 3-22 and 23-43.
                editorForm.ud_data_field_size = Asc(Mid(editorForm.univers_data(editorForm.ud), 44, 1))
                editorForm.ud_data_starting_pos = Asc(Mid(editorForm.univers_data(editorForm.ud), 46, 1))
                ListBox1.Items.Add(" " & Format(Asc(Mid(editorForm.univers_data(editorForm.ud), 1, 1)), "00") & _
                                   "  " & Format(Asc(Mid(editorForm.univers_data(editorForm.ud), 2, 1)), "000") & _
                                   "  " & StrConv(WipeOut(Mid(editorForm.univers_data(editorForm.ud), 3, 20)), VbStrConv.ProperCase) & _
                                   " " & WipeOut(Mid(editorForm.univers_data(editorForm.ud), 23, 21)) & _
                                   "  " & Format(editorForm.ud_data_field_size, "00") & _
                                   "   " & Format(editorForm.ud_data_starting_pos, "000"))
            Next editorForm.ud
            ListBox1.EndUpdate()  ' Allows the control to redraw the ListBox control
        Catch ex As Exception
            MsgBox("Populate_List_Box1 rtn failed: " & ex.ToString)
        End Try

    End Sub
    '-----------------------------------------------------------------------------------
    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ListBox1.SelectedItem = Nothing     ' clear the highlit line 
    End Sub
    '------------------------------------------------------------------------------
    Sub Populate_Selfil_Info()
        '   Display the selfil cards and items.

        Populate_gb_ct()            ' show selected card types
        Populate_gb_cn()            ' show selected card numbers
        Populate_lb_selfil_access_key()           ' show the selected access key
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        ' A leading NUL means no lower bound. Otherwise the text runs up to the first NUL, so the
        ' value keeps all 30 characters when it holds no NUL.
        If Mid(selfil_low_value, 1, 1) = Chr(0) Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = Microsoft.VisualBasic.Left(selfil_low_value, InStr(selfil_low_value & Chr(0), Chr(0)) - 1)
        End If

        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        ' A leading Chr(255) marks no upper bound, mirroring the leading NUL used for the low
        ' value.
        If Mid(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Microsoft.VisualBasic.Left(selfil_high_value, InStr(selfil_high_value & Chr(0), Chr(0)) - 1)
        End If

        ' The count is two bytes, low byte first: codes 44 and 1 give 44 + 1 * 256 = 300, and zero
        ' means every find is kept.
        selfil_nr_of_finds = Asc(Mid(temp_selfil_line, 301, 1))
        selfil_nr_of_finds = selfil_nr_of_finds + Asc(Mid(temp_selfil_line, 302, 1)) * 256
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = selfil_nr_of_finds
        End If

        ' Only zero means read only; any other code at position 303 selects read/write.
        selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If
        Populate_selfil_srch_info()  ' show selected search criteria
    End Sub
    '----------------------------------------------------------------------------------------
    Sub Populate_gb_ct()
        Try
            ' All nine boxes are cleared first so marks from an earlier call do not survive.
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
            ' A code of 0 or above 9 checks no box, and a repeated code simply checks the same box
            ' again.
            check_ct(Asc(Mid(temp_selfil_line, 105, 1)))

            selfil_card_type(1) = Asc(Mid(temp_selfil_line, 106, 1))
            check_ct(Asc(Mid(temp_selfil_line, 106, 1)))

            selfil_card_type(2) = Asc(Mid(temp_selfil_line, 107, 1))
            check_ct(Asc(Mid(temp_selfil_line, 107, 1)))

            selfil_card_type(3) = Asc(Mid(temp_selfil_line, 108, 1))
            check_ct(Asc(Mid(temp_selfil_line, 108, 1)))

            selfil_card_type(4) = Asc(Mid(temp_selfil_line, 109, 1))
            check_ct(Asc(Mid(temp_selfil_line, 109, 1)))

        Catch ex As Exception
            MsgBox("Populate_gb_ct rtn failed: " & ex.ToString)
        End Try
    End Sub
    '---------------------------------------------------------------------------------
    Sub check_ct(ByVal ct As Object)
        ' ct arrives as an Object holding the Integer from Asc, so each test compares numerically.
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
    '---------------------------------------------------------------------------------
    Sub Populate_gb_cn()
        Try
            selfil_card_nr(0) = Asc(Mid(temp_selfil_line, 123, 1))

            ' Only the first card number byte is examined: zero means all card numbers, any other
            ' value means a selected list.
            If selfil_card_nr(0) = 0 Then
                rb_cn_all.Checked = True
            Else
                rb_cn_select.Checked = True

            End If

        Catch ex As Exception
            MsgBox("Populate_gb_cn rtn failed: " & ex.ToString)
        End Try
    End Sub
    '---------------------------------------------------------------------
    Sub Populate_lb_selfil_access_key()
        Try
            ' These two bytes are the KeyNumb that Form1_Load wrote into the copy, not necessarily
            ' the stored value.
            selfil_access_key = Asc(Mid(temp_selfil_line, 43, 1)) ' lower byte first
            selfil_access_key = selfil_access_key + Asc(Mid(temp_selfil_line, 44, 1)) * 256

            Select Case selfil_access_key
                Case 0
                    txt_selfil_access_key.Text = "0=Unknown"
                Case 1
                    txt_selfil_access_key.Text = "1 " & "P.P.N"
                Case 2
                    txt_selfil_access_key.Text = "2 " & "Parcel ID"
                Case 3
                    txt_selfil_access_key.Text = "3 " & "Owners Name 1"
                Case 4
                    txt_selfil_access_key.Text = "4 " & "Routing No"
                Case 5
                    txt_selfil_access_key.Text = "5 " & "Map/Block/Lot #"
                Case 6
                    txt_selfil_access_key.Text = "6 " & "Sort Property Loc"
                Case 7
                    txt_selfil_access_key.Text = "7 " & "Side/Card No"
                Case 8
                    txt_selfil_access_key.Text = "8 " & "GIS Plan Code"
                ' Any value above 8 falls here, as well as any value that went negative when the
                ' two bytes were combined.
                Case Else
                    txt_selfil_access_key.Text = "9-999 Static"

            End Select

        Catch ex As Exception
            MsgBox("Populate_lb_selfil_access_key rtn failed: " & ex.ToString)
        End Try
    End Sub
    '------------------------------------------------------------------------------------------
    Sub Populate_selfil_srch_info()

        Try

            ' The criteria arrays must be refreshed from temp_selfil_line before the loop below
            ' reads them.
            Populate_lb_selfil_srch_criteria()  ' show selected search criteria
            ListBox2.Items.Clear()          ' prepare lb to fill
            Dim temp_string As String
            ListBox2.BeginUpdate()  ' Prevents control from drawing until the EndUpdate method is called

            For loopCount = 0 To 4      ' 5 of them 

                temp_string = Nothing

                ' The list ends at the first criterion with card type 0, so later slots are not
                ' shown even if they hold data.
                If selfil_srch_card_type(loopCount) = 0 Then Exit For
                ' Card types and item numbers are 1-based in the record, hence the minus 1: card
                ' type 1, item 5 is labelled from card_names(0) and field_names(0, 4).
                temp_string = Format(selfil_srch_card_type(loopCount), "0") & " " & sel.card_names(selfil_srch_card_type(loopCount) - 1) & _
                                                "  " & _
                              Format(selfil_srch_item_nr(loopCount), "000") & " " & sel.field_names(selfil_srch_card_type(loopCount) - 1, selfil_srch_item_nr(loopCount) - 1) & "  "

                Select Case selfil_srch_condition(loopCount)
                    Case 1
                        temp_string = temp_string & "=  "
                    Case 2
                        temp_string = temp_string & "<> "
                    Case 3
                        temp_string = temp_string & ">  "
                    Case 4
                        temp_string = temp_string & "<  "
                    Case 5
                        temp_string = temp_string & ">= "
                    Case 6
                        temp_string = temp_string & "<= "
                    Case Else
                        temp_string = temp_string & "   "
                End Select

                temp_string = temp_string & WipeOut(selfil_srch_string(loopCount)) & " "

                ' Only the low three bits select the relation: 9 masks to 1 and shows "And".
                ' Results 3 to 7 append nothing.
                Select Case selfil_srch_relation(loopCount) And &H7S
                    Case 0
                        temp_string = temp_string & "End"
                    Case 1
                        temp_string = temp_string & "And"
                    Case 2
                        temp_string = temp_string & "Or "
                End Select

                ListBox2.Items.Add(temp_string)

            Next loopCount
            ListBox2.EndUpdate()  ' Allows the control to redraw the ListBox control

        Catch ex As Exception
            ' EndUpdate is repeated here so a failure part way through does not leave the list
            ' frozen without redrawing.
            ListBox2.EndUpdate()  ' Allows the control to redraw the ListBox control
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
            Exit Sub
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------
    Sub Populate_lb_selfil_srch_criteria()  ' show selected search criteria
        Dim loopCount As Object
        Try
            For loopCount = 0 To 4
                ' Each criterion occupies 33 characters starting at 136: card type, item,
                ' condition and relation bytes, then 29 characters of text. Index 4 starts at 4 *
                ' 33 + 136 = 268, so its text runs from 272 to 300, just before the finds count at
                ' 301.
                selfil_srch_card_type(loopCount) = Asc(Mid(temp_selfil_line, loopCount * 33 + 136, 1))
                selfil_srch_item_nr(loopCount) = Asc(Mid(temp_selfil_line, loopCount * 33 + 137, 1))
                selfil_srch_condition(loopCount) = Asc(Mid(temp_selfil_line, loopCount * 33 + 138, 1))
                selfil_srch_relation(loopCount) = Asc(Mid(temp_selfil_line, loopCount * 33 + 139, 1))
                selfil_srch_string(loopCount) = Mid(temp_selfil_line, loopCount * 33 + 140, 29)
            Next loopCount

        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
            Exit Sub
        End Try
    End Sub


End Class
