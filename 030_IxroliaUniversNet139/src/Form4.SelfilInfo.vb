' Loads a selection-filter record into a form for viewing. The record string is copied, the
' current modifier values are written over fixed byte positions in the copy, and the display
' controls are then filled by reading those positions back. Load also points the editor form at a
' data file derived from form1's number, loads its table and refreshes its values, which the
' search card-type combo boxes then use for their initial selection. The routines share form-level
' state: temp_selfil_line holds the working record, and the selfil_* arrays and variables hold the
' decoded values, so Populate_lb_selfil_srch_criteria must run before the search list is built.
' Start records the preview choice before handing control on, and Quit refreshes form1's list
' before closing.
Imports UniversRtns

Partial Public Class Form4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here. The Mid overwrites must come before Populate_Selfil_Info, which decodes
    ''' the same positions. Load_Table and Update_UD_Items_From_Table must run before the combo
    ''' boxes and num_print_pct read editorForm's ud_ values. Any exception skips the remaining
    ''' steps and is shown in a message box.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Strings are immutable, so the Mid overwrites below change only this working copy and
            ' leave sel.selfil_rec as it was.
            temp_selfil_line = sel.selfil_rec

            ' Rates 0 and 1 both select the "all" button and leave the text box empty. From 2 up
            ' the rate is shown, so 10 checks the second radio button and displays 10.
            If sel.selfil_mods.SampleRate < 2 Then
                rb_sample_rate_all.Checked = True
                txt_sample_rate_2_32767.Text = Nothing
            Else
                rb_sample_rate_2_32767.Checked = True
                txt_sample_rate_2_32767.Text = sel.selfil_mods.SampleRate
            End If

            ' A chained table number of 0 means no chain, and the chain line is then filled with
            ' 305 Chr(0) characters instead of taking sel.selfil_chain.
            If sel.selfil_mods.ChainedTable = 0 Then
                rb_chain_to_table_none.Checked = True
                txt_chain_to_table_entry.Text = Nothing
                temp_chain_selfil_line = StrDup(305, Chr(0))
            Else
                rb_chain_to_table_chain.Checked = True
                txt_chain_to_table_entry.Text = sel.selfil_mods.ChainedTable
                temp_chain_selfil_line = sel.selfil_chain
            End If

            ' The Mid statement replaces at most the span given, so a key value shorter than 30
            ' characters overwrites only its own length and the rest of the old field stays in
            ' place.
            Mid(temp_selfil_line, 45, 30) = sel.selfil_mods.LowKeyVal
            Mid(temp_selfil_line, 75, 30) = sel.selfil_mods.HighKeyVal
            ' The finds count and key number go in as two bytes each. Populate_Selfil_Info and
            ' Populate_lb_selfil_access_key read them back as low byte plus high byte times 256.
            Mid(temp_selfil_line, 301, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.NumbFinds)
            Mid(temp_selfil_line, 43, 2) = Routines.Convert_Short_To_2Bytes(sel.selfil_mods.KeyNumb)

            ' For example, ul = 7 gives the id U139N007, which is appended to data_path to form
            ' the path set before Load_Table is called.
            editorForm.univers_data_file_id = "U139N" & Format(form1.ul, "000")
            editorForm.univers_data_pathfile = form1.data_path & editorForm.univers_data_file_id
            editorForm.Load_Table()

            Populate_Selfil_Info()

            ' The title uses the first 40 characters of the unmodified sel.selfil_rec in proper
            ' case, after the table number padded to three digits, so table 5 shows as 005.
            gb_selfil_selection.Text = "Selfil Selection = " & _
                                        Format(sel.selfil_mods.SelfilTable, "000") & _
                                        " " & StrConv(Mid(sel.selfil_rec, 1, 40), VbStrConv.ProperCase)

            ' Refreshes editorForm's ud_ values from the table just loaded. The combo boxes and
            ' num_print_pct below take their starting selections from these values.
            editorForm.Update_UD_Items_From_Table()
            Populate_cbo_srch_card_type(1)
            Populate_cbo_srch_card_type(2)
            Populate_cbo_srch_card_type(3)
            Populate_cbo_srch_card_type(4)
            Populate_cbo_srch_item_nr(1)
            Populate_cbo_srch_item_nr(2)
            Populate_cbo_srch_item_nr(3)
            Populate_cbo_srch_item_nr(4)
            Populate_Txt_Name()
            Populate_AB()
            Populate_PB()
            num_print_pct.Value = editorForm.ud_print_pct

        Catch ex As Exception
            MsgBox("Form4_Load rtn failed: " & ex.ToString)
        End Try
    End Sub
    '*****************************************************
    '*****************************************************
    '***************** Program Control *******************
    '*****************************************************
    '*****************************************************
    Private Sub Button_Start_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Start.Click
        ' doing_preview is set before Process_Start_Button runs, so that routine sees the check
        ' box state at the moment of the click.
        doing_preview = CheckBoxPreview.Checked
        Process_Start_Button()
    End Sub

    Private Sub Button_Quit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        ' Brings form1 forward and rebuilds its list box before this form closes.
        form1.Activate()
        form1.Populate_List_Box()
        Me.Close()
    End Sub
    Sub Populate_Selfil_Info()
        Populate_gb_ct()
        Populate_gb_cn()
        Populate_lb_selfil_access_key()

        ' Appending Chr(0) guarantees that InStr finds a terminator. For "ABC" followed by NULs,
        ' InStr returns 4 and Left keeps 3 characters. With no NUL in the 30 characters it returns
        ' 31 and the whole field is kept. A leading Chr(0) is shown as Low Value instead.
        selfil_low_value = Mid(temp_selfil_line, 45, 30)
        If Mid(selfil_low_value, 1, 1) = Chr(0) Then
            txt_selfil_low_value.Text = "Low Value"
        Else
            txt_selfil_low_value.Text = Strings.Left(selfil_low_value, InStr(selfil_low_value & Chr(0), Chr(0)) - 1)
        End If
        selfil_high_value = Mid(temp_selfil_line, 75, 30)
        ' A leading Chr(255) is shown as High Value. Otherwise the text is cut at the first NUL,
        ' as for the low value.
        If Mid(selfil_high_value, 1, 1) = Chr(255) Then
            txt_selfil_high_value.Text = "High Value"
        Else
            txt_selfil_high_value.Text = Strings.Left(selfil_high_value, InStr(selfil_high_value & Chr(0), Chr(0)) - 1)
        End If

        ' Bytes 301 and 302 combine low byte first, so Chr(44) followed by Chr(1) gives 44 + 256 =
        ' 300. A count of 0 is shown as All.
        selfil_nr_of_finds = Asc(Mid(temp_selfil_line, 301, 1))
        selfil_nr_of_finds = selfil_nr_of_finds + Asc(Mid(temp_selfil_line, 302, 1)) * 256
        If selfil_nr_of_finds = 0 Then
            txt_selfil_nr_of_finds.Text = "All"
        Else
            txt_selfil_nr_of_finds.Text = selfil_nr_of_finds
        End If

        ' Only a zero byte at position 303 means read only. Any other value selects read/write.
        selfil_read_write_flag = Asc(Mid(temp_selfil_line, 303, 1))
        If selfil_read_write_flag = 0 Then
            rb_rw_read_only.Checked = True
        Else
            rb_rw_read_write.Checked = True
        End If
        Populate_selfil_srch_info()
    End Sub
    ''' <summary>
    ''' The five card-type bytes at positions 105 to 109 are stored in selfil_card_type(0) to (4),
    ''' and each one ticks its matching check box. All nine boxes are cleared first so ticks from an
    ''' earlier call do not remain. A byte outside 1 to 9, such as 0, ticks nothing.
    ''' </summary>
    Sub Populate_gb_ct()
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
    ''' <summary>
    ''' ct holds an Asc result, so each comparison is numeric. At most one box is ticked per call,
    ''' and no box is ever unticked here.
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
            ' Only the first card-number byte, at position 123, is read. A value of 0 selects All
            ' and any other value selects Select.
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
        ' ************** Populate access Key ComboBox *************
        Try
            ' The key number is the two bytes written at 43, low byte first. Every value above 8
            ' shows as "9-999 Static".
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
    ''' <summary>
    ''' Rebuilds ListBox2 with one line per search entry, in the form card type, card name, item
    ''' number, field name, operator, string and relation. The loop stops at the first entry whose
    ''' card type is 0, so entries after an empty one are never shown.
    ''' </summary>
    Public Sub Populate_selfil_srch_info()

        Dim temp_ln As String
        Dim ctr As Integer, relation_data_4bits As Byte
        Try
            Populate_lb_selfil_srch_criteria()
            ListBox2.Items.Clear()
            ListBox2.BeginUpdate()

            For ctr = 0 To 4
                temp_ln = Nothing
                If selfil_srch_card_type(ctr) = 0 Then Exit For
                ' Card type and item number are 1-based in the record, hence the - 1 when indexing
                ' card_names and field_names. Item 15 of card 2 reads field_names(1, 14).
                temp_ln = Format(selfil_srch_card_type(ctr), "0") & " " & sel.card_names(selfil_srch_card_type(ctr) - 1) & "  " & _
                              Format(selfil_srch_item_nr(ctr), "000") & " " & sel.field_names(selfil_srch_card_type(ctr) - 1, selfil_srch_item_nr(ctr) - 1) & "  "
                ' Condition codes 1 to 6 map to =, <>, >, <, >= and <=. Each operator is padded to
                ' three characters so the columns line up, and any other code gives three spaces.
                Select Case selfil_srch_condition(ctr)
                    Case 1
                        temp_ln = temp_ln & "=  "
                    Case 2
                        temp_ln = temp_ln & "<> "
                    Case 3
                        temp_ln = temp_ln & ">  "
                    Case 4
                        temp_ln = temp_ln & "<  "
                    Case 5
                        temp_ln = temp_ln & ">= "
                    Case 6
                        temp_ln = temp_ln & "<= "
                    Case Else
                        temp_ln = temp_ln & "   "
                End Select

                temp_ln = temp_ln & WipeOut(selfil_srch_string(ctr)) & " "

                ' Only the low three bits of the relation byte are kept, so 9 becomes 1 and shows
                ' as And. Values 3 to 7 match no case and append nothing.
                relation_data_4bits = selfil_srch_relation(ctr) And 7

                Select Case relation_data_4bits
                    Case 0
                        temp_ln = temp_ln & "End"
                    Case 1
                        temp_ln = temp_ln & "And"
                    Case 2
                        temp_ln = temp_ln & "Or "
                End Select

                ListBox2.Items.Add(temp_ln)
            Next ctr
            ListBox2.EndUpdate()
        Catch ex As Exception
            MsgBox("Populate_selfil_srch_info rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the five search entries takes 33 characters, starting at 136: card type, item
    ''' number, condition and relation bytes, then a 29-character search string. Entry 4 starts at 4
    ''' * 33 + 136 = 268, and its string ends at 300, just before the finds count at 301.
    ''' </summary>
    Sub Populate_lb_selfil_srch_criteria()
        Dim ctr
        Try
            For ctr = 0 To 4
                ' compute starting location in temp_selfil_line string
                selfil_srch_card_type(ctr) = Asc(Mid(temp_selfil_line, ctr * 33 + 136, 1))
                selfil_srch_item_nr(ctr) = Asc(Mid(temp_selfil_line, ctr * 33 + 137, 1))
                selfil_srch_condition(ctr) = Asc(Mid(temp_selfil_line, ctr * 33 + 138, 1))
                selfil_srch_relation(ctr) = Asc(Mid(temp_selfil_line, ctr * 33 + 139, 1))
                selfil_srch_string(ctr) = Mid(temp_selfil_line, ctr * 33 + 140, 29)
            Next ctr
        Catch ex As Exception
            MsgBox("Populate_lb_srch_lines rtn failed: " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A which_one of 1 to 3 fills its combo with the nine card names. It then selects
    ''' ud_id_card_type, ud_factor1_card_type or ud_factor2_card_type minus one, falling back to
    ''' index 0 when the value is outside 1 to 9. Items are appended without clearing the list
    ''' first.
    ''' </summary>
    Sub Populate_cbo_srch_card_type(ByVal which_one)
        Try
            If which_one = 1 Then
                cbo_srch_card_type1.BeginUpdate()
                cbo_srch_card_type1.Items.Add("1 " & sel.card_names(0))
                cbo_srch_card_type1.Items.Add("2 " & sel.card_names(1))
                cbo_srch_card_type1.Items.Add("3 " & sel.card_names(2))
                cbo_srch_card_type1.Items.Add("4 " & sel.card_names(3))
                cbo_srch_card_type1.Items.Add("5 " & sel.card_names(4))
                cbo_srch_card_type1.Items.Add("6 " & sel.card_names(5))
                cbo_srch_card_type1.Items.Add("7 " & sel.card_names(6))
                cbo_srch_card_type1.Items.Add("8 " & sel.card_names(7))
                cbo_srch_card_type1.Items.Add("9 " & sel.card_names(8))
                cbo_srch_card_type1.EndUpdate()
                If editorForm.ud_id_card_type > 0 And editorForm.ud_id_card_type < 10 Then
                    cbo_srch_card_type1.SelectedIndex = editorForm.ud_id_card_type - 1
                Else
                    cbo_srch_card_type1.SelectedIndex = 0
                End If
            End If

            If which_one = 2 Then
                cbo_srch_card_type2.BeginUpdate()
                cbo_srch_card_type2.Items.Add("1 " & sel.card_names(0))
                cbo_srch_card_type2.Items.Add("2 " & sel.card_names(1))
                cbo_srch_card_type2.Items.Add("3 " & sel.card_names(2))
                cbo_srch_card_type2.Items.Add("4 " & sel.card_names(3))
                cbo_srch_card_type2.Items.Add("5 " & sel.card_names(4))
                cbo_srch_card_type2.Items.Add("6 " & sel.card_names(5))
                cbo_srch_card_type2.Items.Add("7 " & sel.card_names(6))
                cbo_srch_card_type2.Items.Add("8 " & sel.card_names(7))
                cbo_srch_card_type2.Items.Add("9 " & sel.card_names(8))
                cbo_srch_card_type2.EndUpdate()
                If editorForm.ud_factor1_card_type > 0 And editorForm.ud_factor1_card_type < 10 Then
                    cbo_srch_card_type2.SelectedIndex = editorForm.ud_factor1_card_type - 1
                Else
                    cbo_srch_card_type2.SelectedIndex = 0
                End If
            End If

            If which_one = 3 Then
                cbo_srch_card_type3.BeginUpdate()
                cbo_srch_card_type3.Items.Add("1 " & sel.card_names(0))
                cbo_srch_card_type3.Items.Add("2 " & sel.card_names(1))
                cbo_srch_card_type3.Items.Add("3 " & sel.card_names(2))
                cbo_srch_card_type3.Items.Add("4 " & sel.card_names(3))
                cbo_srch_card_type3.Items.Add("5 " & sel.card_names(4))
                cbo_srch_card_type3.Items.Add("6 " & sel.card_names(5))
                cbo_srch_card_type3.Items.Add("7 " & sel.card_names(6))
                cbo_srch_card_type3.Items.Add("8 " & sel.card_names(7))
                cbo_srch_card_type3.Items.Add("9 " & sel.card_names(8))
                cbo_srch_card_type3.EndUpdate()
                If editorForm.ud_factor2_card_type > 0 And editorForm.ud_factor2_card_type < 10 Then
                    cbo_srch_card_type3.SelectedIndex = editorForm.ud_factor2_card_type - 1
                Else
                    cbo_srch_card_type3.SelectedIndex = 0
                End If
            End If

            ' The fourth combo starts with a 0 None item, so card type n sits at index n.
            ' ud_diff_card_type is therefore used without subtracting one, and 3 selects the item
            ' labelled 3.
            If which_one = 4 Then
                cbo_srch_card_type4.BeginUpdate()
                cbo_srch_card_type4.Items.Add("0 None")
                cbo_srch_card_type4.Items.Add("1 " & sel.card_names(0))
                cbo_srch_card_type4.Items.Add("2 " & sel.card_names(1))
                cbo_srch_card_type4.Items.Add("3 " & sel.card_names(2))
                cbo_srch_card_type4.Items.Add("4 " & sel.card_names(3))
                cbo_srch_card_type4.Items.Add("5 " & sel.card_names(4))
                cbo_srch_card_type4.Items.Add("6 " & sel.card_names(5))
                cbo_srch_card_type4.Items.Add("7 " & sel.card_names(6))
                cbo_srch_card_type4.Items.Add("8 " & sel.card_names(7))
                cbo_srch_card_type4.Items.Add("9 " & sel.card_names(8))
                cbo_srch_card_type4.EndUpdate()
                If editorForm.ud_diff_card_type > 0 And editorForm.ud_diff_card_type < 10 Then
                    cbo_srch_card_type4.SelectedIndex = editorForm.ud_diff_card_type
                Else
                    cbo_srch_card_type4.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub
End Class 'Form4
