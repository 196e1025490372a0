' Edits one 119-character record in a binary data file chosen by the main form. The file is read
' into two fixed-width string buffers, and the second buffer is split into typed fields. Those
' fields fill four card-type/item combo-box pairs, four name boxes and seven numeric boxes. Each
' control's handler writes its value back into the matching field and sets something_changed. Save
' reverses the path: the fields are packed into the record buffer at fixed offsets and both
' buffers are written back to the file. Closing asks before discarding unsaved edits, then
' refreshes the main form's list.
Imports Ixrolia.Routines, System.IO

Public Class Form2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The owning form supplies the file number (ul), the data folder (data_path), the card and
    ''' field name tables (sel), the program name for messages, and the list that is refreshed on
    ''' close.
    ''' </summary>
    Dim main_form As Form1
    Friend ud As Integer
    ''' <summary>
    ''' Record layout, by 1-based position: 1-20 id name, 21 card type, 22 item number; 23-42, 43,
    ''' 44 the same for factor 1; 45-64, 65, 66 for factor 2; 67-86, 87, 88 for diff; 89-112 six
    ''' 4-character Singles (ab1-ab3, pb1-pb3); 113 cat type; 114-115 the two valid flags; 116-119
    ''' print percentage, for 119 characters in all.
    ''' </summary>
    Friend univers_data As String
    Friend univers_data_file_id As String
    Friend univers_data_pathfile As String
    ''' <summary>
    ''' The first 119-character block of the file. It is read and written back exactly as loaded,
    ''' and no control on this form edits it.
    ''' </summary>
    Friend univers_data_first_buffer As String
    Dim univers_data_in_use_flag As Boolean
    Friend ud_id_name As String
    ''' <summary>
    ''' Card types 1 to 9 map to combo entries "1 ..." to "9 ..."; only the diff pair also accepts
    ''' 0, shown as "0 None".
    ''' </summary>
    Friend ud_id_card_type As Byte
    Friend ud_id_item_nr As Byte
    Friend ud_factor1_name As String
    Friend ud_factor1_card_type As Byte
    Friend ud_factor1_item_nr As Byte
    Friend ud_factor2_name As String
    Friend ud_factor2_card_type As Byte
    Friend ud_factor2_item_nr As Byte
    Friend ud_diff_name As String
    Friend ud_diff_card_type As Byte
    Friend ud_diff_item_nr As Byte
    Friend ud_ab1 As Single
    Friend ud_ab2 As Single
    Friend ud_ab3 As Single
    Friend ud_pb1 As Single
    Friend ud_pb2 As Single
    Friend ud_pb3 As Single
    ''' <summary>
    ''' Both valid flags are only read from and written back to positions 114 and 115; no control
    ''' here changes them.
    ''' </summary>
    Friend ud_valid1_zero As Byte
    Friend ud_valid2_zero As Byte 'zero defaults to allowing zero if valid
    Friend ud_print_pct As Single
    ''' <summary>
    ''' A single character read from position 113 and written back unchanged when saving.
    ''' </summary>
    Dim ud_cat_type As String
    ''' <summary>
    ''' Dirty flag: set by every edit handler, cleared only after a successful save, and checked in
    ''' FormClosing.
    ''' </summary>
    Dim something_changed As Boolean

    Public Sub New(ByVal f As Form1, Optional ByVal dirty As Boolean = False)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        main_form = f
        ' Lets the caller open the form already marked as changed, so closing without a save will
        ' prompt.
        something_changed = dirty

    End Sub

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Loading must come first, because Update_UD_Items_From_Table parses univers_data and
        ' every Populate call reads the fields it fills.
        Load_Table()
        Update_UD_Items_From_Table()

        'Populate controls
        Populate_cbo_srch_card_type(1)
        ' Assigning SelectedIndex here raises the card-type SelectedValueChanged handler. With a
        ' stored type of 1 to 9 the handler sees no difference and does nothing. With an
        ' out-of-range type, such as 0, index 0 is chosen, so the handler stores 1 and marks the
        ' form changed.
        Populate_cbo_srch_card_type(2)
        Populate_cbo_srch_card_type(3)
        Populate_cbo_srch_card_type(4)
        ' The item lists run after the card-type lists because each one reads its card-type
        ' combo's SelectedItem to choose which field names to list.
        Populate_cbo_srch_item_nr(1)
        Populate_cbo_srch_item_nr(2)
        Populate_cbo_srch_item_nr(3)
        Populate_cbo_srch_item_nr(4)
        Populate_Txt_Name()
        Populate_AB()
        Populate_PB()
        ' Like the other numeric boxes, setting Value throws if the stored Single is outside the
        ' control's Minimum/Maximum.
        num_print_pct.Value = CDec(ud_print_pct)

    End Sub
    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim answer As MsgBoxResult
        Dim message_buttons2 As MsgBoxStyle

        ' Yes/No with No as the default button, so pressing Enter keeps the form open.
        message_buttons2 = CType(MsgBoxStyle.YesNo + _
                                            MsgBoxStyle.Question + _
                                            MsgBoxStyle.DefaultButton2, MsgBoxStyle)

        If something_changed = True Then

            answer = MsgBox("Changes have been made which have not been saved. Do" & _
                vbCrLf & "you want to quit without saving first?", _
                message_buttons2, _
                "Quit without Saving?")

            If answer = MsgBoxResult.No Then    ' User chose No.

                ' Cancelling keeps the form and its unsaved fields. Answering Yes lets the close
                ' go ahead and the edits are lost.
                e.Cancel = True            'Dont Quit
            End If

        End If

        ' These two calls run on every closing attempt, whether or not the close was cancelled
        ' above.
        Me.main_form.Activate()
        main_form.Populate_List_Box()

    End Sub
    Private Sub Button_Quit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Quit.Click
        Me.Close()
    End Sub
    Private Sub Button_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save.Click
        Try

            ' The buffer must be rebuilt from the fields before writing, or the file would get the
            ' record as it was loaded.
            Update_UD_Items_To_Table()

            Unload_Table()

            MsgBox(main_form.display_program_name & " Data Saved")

            ' Reached only when both steps succeed; both rethrow, so a failure keeps the form
            ' marked as changed.
            something_changed = False

        Catch ex As Exception
            MsgBox("Button_Save_Click rtn failed: " & ex.ToString)

        End Try

    End Sub
    Sub Load_Table()

        Try

            ' The file name is a fixed prefix plus the main form's number in three digits; ul = 7
            ' gives "U139N007" under data_path.
            univers_data_file_id = "U139N" & Format(main_form.ul, "000")
            univers_data_pathfile = main_form.data_path & univers_data_file_id
            FileOpen(1, univers_data_pathfile, OpenMode.Binary)
            ' FileGet on a string reads as many characters as the string holds, so Space(119)
            ' sizes each read. The first call reads characters 1-119 and the second reads 120-238.
            univers_data_first_buffer = Space(119)
            FileGet(1, univers_data_first_buffer)
            univers_data = Space(119)
            FileGet(1, univers_data)
            FileClose(1)

        Catch ex As Exception
            MsgBox("Load_Table rtn failed: " & ex.ToString)
            FileClose(1)
            ' Disabling Save stops Unload_Table from writing blank or partly read buffers over the
            ' file.
            Button_Save.Enabled = False

        End Try

    End Sub
    Sub Unload_Table()

        Try
            ' Open file by overwriting it. 
            If File.Exists(univers_data_pathfile) Then
                ' Deleting first means the new file holds only the two 238 characters written
                ' below, with no trailing bytes left from a longer earlier file.
                File.Delete(univers_data_pathfile)
            End If

            FileOpen(1, univers_data_pathfile, OpenMode.Binary, OpenAccess.Write)
            FilePut(1, univers_data_first_buffer)
            ' The blocks go out in the same order Load_Table reads them, which keeps the record at
            ' its position after the first block.
            FilePut(1, univers_data)

            'Close file
            FileClose(1)

        Catch ex As Exception
            MsgBox("Unload_Table rtn failed: " & ex.ToString)
            FileClose(1)
            ' The rethrow makes Button_Save_Click skip its success message and leave
            ' something_changed set.
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Fills one card-type combo, chosen by which_one (1 id, 2 factor 1, 3 factor 2, 4 diff), with
    ''' the nine card names prefixed by their 1-based number. It then selects the stored type. The
    ''' leading digit of each entry is what the handlers later parse back into the card-type byte.
    ''' </summary>
    Sub Populate_cbo_srch_card_type(ByVal which_one)

        Try

            If which_one = 1 Then
                Me.cbo_srch_card_type1.BeginUpdate()
                Me.cbo_srch_card_type1.Items.Add("1 " & main_form.sel.card_names(0))
                Me.cbo_srch_card_type1.Items.Add("2 " & main_form.sel.card_names(1))
                Me.cbo_srch_card_type1.Items.Add("3 " & main_form.sel.card_names(2))
                Me.cbo_srch_card_type1.Items.Add("4 " & main_form.sel.card_names(3))
                Me.cbo_srch_card_type1.Items.Add("5 " & main_form.sel.card_names(4))
                Me.cbo_srch_card_type1.Items.Add("6 " & main_form.sel.card_names(5))
                Me.cbo_srch_card_type1.Items.Add("7 " & main_form.sel.card_names(6))
                Me.cbo_srch_card_type1.Items.Add("8 " & main_form.sel.card_names(7))
                Me.cbo_srch_card_type1.Items.Add("9 " & main_form.sel.card_names(8))
                Me.cbo_srch_card_type1.EndUpdate()

                ' For combos 1-3, entry n sits at index n - 1; a stored type of 5 selects index 4.
                ' Any stored value outside 1-9 falls back to the first entry.
                If ud_id_card_type > 0 And ud_id_card_type < 10 Then
                    Me.cbo_srch_card_type1.SelectedIndex = ud_id_card_type - 1
                Else
                    Me.cbo_srch_card_type1.SelectedIndex = 0
                End If

            End If

            If which_one = 2 Then
                Me.cbo_srch_card_type2.BeginUpdate()
                Me.cbo_srch_card_type2.Items.Add("1 " & main_form.sel.card_names(0))
                Me.cbo_srch_card_type2.Items.Add("2 " & main_form.sel.card_names(1))
                Me.cbo_srch_card_type2.Items.Add("3 " & main_form.sel.card_names(2))
                Me.cbo_srch_card_type2.Items.Add("4 " & main_form.sel.card_names(3))
                Me.cbo_srch_card_type2.Items.Add("5 " & main_form.sel.card_names(4))
                Me.cbo_srch_card_type2.Items.Add("6 " & main_form.sel.card_names(5))
                Me.cbo_srch_card_type2.Items.Add("7 " & main_form.sel.card_names(6))
                Me.cbo_srch_card_type2.Items.Add("8 " & main_form.sel.card_names(7))
                Me.cbo_srch_card_type2.Items.Add("9 " & main_form.sel.card_names(8))
                Me.cbo_srch_card_type2.EndUpdate()
                If ud_factor1_card_type > 0 And ud_factor1_card_type < 10 Then
                    Me.cbo_srch_card_type2.SelectedIndex = ud_factor1_card_type - 1
                Else
                    Me.cbo_srch_card_type2.SelectedIndex = 0
                End If
            End If

            If which_one = 3 Then
                Me.cbo_srch_card_type3.BeginUpdate()
                Me.cbo_srch_card_type3.Items.Add("1 " & main_form.sel.card_names(0))
                Me.cbo_srch_card_type3.Items.Add("2 " & main_form.sel.card_names(1))
                Me.cbo_srch_card_type3.Items.Add("3 " & main_form.sel.card_names(2))
                Me.cbo_srch_card_type3.Items.Add("4 " & main_form.sel.card_names(3))
                Me.cbo_srch_card_type3.Items.Add("5 " & main_form.sel.card_names(4))
                Me.cbo_srch_card_type3.Items.Add("6 " & main_form.sel.card_names(5))
                Me.cbo_srch_card_type3.Items.Add("7 " & main_form.sel.card_names(6))
                Me.cbo_srch_card_type3.Items.Add("8 " & main_form.sel.card_names(7))
                Me.cbo_srch_card_type3.Items.Add("9 " & main_form.sel.card_names(8))
                Me.cbo_srch_card_type3.EndUpdate()
                If ud_factor2_card_type > 0 And ud_factor2_card_type < 10 Then
                    Me.cbo_srch_card_type3.SelectedIndex = ud_factor2_card_type - 1
                Else
                    Me.cbo_srch_card_type3.SelectedIndex = 0
                End If
            End If

            If which_one = 4 Then
                Me.cbo_srch_card_type4.BeginUpdate()
                ' Only the diff combo starts with a "0 None" entry, so its indexes line up with
                ' the type numbers themselves.
                Me.cbo_srch_card_type4.Items.Add("0 None")
                Me.cbo_srch_card_type4.Items.Add("1 " & main_form.sel.card_names(0))
                Me.cbo_srch_card_type4.Items.Add("2 " & main_form.sel.card_names(1))
                Me.cbo_srch_card_type4.Items.Add("3 " & main_form.sel.card_names(2))
                Me.cbo_srch_card_type4.Items.Add("4 " & main_form.sel.card_names(3))
                Me.cbo_srch_card_type4.Items.Add("5 " & main_form.sel.card_names(4))
                Me.cbo_srch_card_type4.Items.Add("6 " & main_form.sel.card_names(5))
                Me.cbo_srch_card_type4.Items.Add("7 " & main_form.sel.card_names(6))
                Me.cbo_srch_card_type4.Items.Add("8 " & main_form.sel.card_names(7))
                Me.cbo_srch_card_type4.Items.Add("9 " & main_form.sel.card_names(8))
                Me.cbo_srch_card_type4.EndUpdate()
                If ud_diff_card_type > 0 And ud_diff_card_type < 10 Then
                    ' Because of the "0 None" entry, type 5 is index 5 here. Out-of-range values,
                    ' including 0, select "0 None".
                    Me.cbo_srch_card_type4.SelectedIndex = CInt(ud_diff_card_type)
                Else
                    Me.cbo_srch_card_type4.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds one item combo from the card type currently selected in its partner combo. It lists
    ''' that card's fields as "number name" and selects the stored item number. A card type of "0"
    ''' leaves the list empty.
    ''' </summary>
    Sub Populate_cbo_srch_item_nr(ByVal which_one)

        Dim temp_int As Integer
        Dim j As Integer

        Try

            If which_one = 1 Then
                Me.cbo_srch_item_nr1.Visible = True
                Me.cbo_srch_item_nr1.BeginUpdate()
                ' Clearing first lets this method be called again after a card-type change without
                ' stacking duplicate entries.
                Me.cbo_srch_item_nr1.Items.Clear()
                Me.cbo_srch_item_nr1.EndUpdate()

                ' The card type is taken from the first character of the selected entry. Only the
                ' diff combo can yield "0", which leaves the item list empty.
                If Mid(CStr(Me.cbo_srch_card_type1.SelectedItem), 1, 1) <> "0" Then
                    Me.cbo_srch_item_nr1.BeginUpdate()
                    ' max_factors is indexed by card type minus one and gives how many items to
                    ' list; a count of 0 adds none.
                    temp_int = main_form.sel.max_factors(Mid(CStr(Me.cbo_srch_card_type1.SelectedItem), 1, 1) - 1)
                    For j = 1 To temp_int
                        ' Format "##0" adds no padding, so item 7 of a card whose field name is
                        ' "Age" becomes "7 Age". The handlers split this entry at the first space
                        ' to get the number back.
                        Me.cbo_srch_item_nr1.Items.Add(Format(j, "##0") & " " & main_form.sel.field_names(CInt(Mid(CStr(Me.cbo_srch_card_type1.SelectedItem), 1, 1) - 1), j - 1))
                    Next
                    Me.cbo_srch_item_nr1.EndUpdate()
                    ' An item number of 0 gives index -1, which clears the selection. A number
                    ' larger than the list throws, and the Catch below reports it.
                    Me.cbo_srch_item_nr1.SelectedIndex = ud_id_item_nr - 1
                End If

            End If

            If which_one = 2 Then
                Me.cbo_srch_item_nr2.Visible = True
                Me.cbo_srch_item_nr2.BeginUpdate()
                Me.cbo_srch_item_nr2.Items.Clear()
                Me.cbo_srch_item_nr2.EndUpdate()

                If Mid(CStr(Me.cbo_srch_card_type2.SelectedItem), 1, 1) <> "0" Then
                    Me.cbo_srch_item_nr2.BeginUpdate()
                    temp_int = main_form.sel.max_factors(Mid(CStr(Me.cbo_srch_card_type2.SelectedItem), 1, 1) - 1)
                    For j = 1 To temp_int
                        Me.cbo_srch_item_nr2.Items.Add(Format(j, "##0") & " " & main_form.sel.field_names(CInt(Mid(CStr(Me.cbo_srch_card_type2.SelectedItem), 1, 1) - 1), j - 1))
                    Next
                    Me.cbo_srch_item_nr2.EndUpdate()
                    Me.cbo_srch_item_nr2.SelectedIndex = ud_factor1_item_nr - 1
                End If
            End If

            If which_one = 3 Then
                Me.cbo_srch_item_nr3.Visible = True
                Me.cbo_srch_item_nr3.BeginUpdate()
                Me.cbo_srch_item_nr3.Items.Clear()
                Me.cbo_srch_item_nr3.EndUpdate()

                If Mid(CStr(Me.cbo_srch_card_type3.SelectedItem), 1, 1) <> "0" Then
                    Me.cbo_srch_item_nr3.BeginUpdate()
                    temp_int = main_form.sel.max_factors(Mid(CStr(Me.cbo_srch_card_type3.SelectedItem), 1, 1) - 1)
                    For j = 1 To temp_int
                        Me.cbo_srch_item_nr3.Items.Add(Format(j, "##0") & " " & main_form.sel.field_names(CInt(Mid(CStr(Me.cbo_srch_card_type3.SelectedItem), 1, 1) - 1), j - 1))
                    Next
                    Me.cbo_srch_item_nr3.EndUpdate()
                    Me.cbo_srch_item_nr3.SelectedIndex = ud_factor2_item_nr - 1
                End If
            End If

            If which_one = 4 Then
                Me.cbo_srch_item_nr4.Visible = True
                Me.cbo_srch_item_nr4.BeginUpdate()
                Me.cbo_srch_item_nr4.Items.Clear()
                Me.cbo_srch_item_nr4.EndUpdate()

                If Mid(CStr(Me.cbo_srch_card_type4.SelectedItem), 1, 1) <> "0" Then
                    Me.cbo_srch_item_nr4.BeginUpdate()
                    temp_int = main_form.sel.max_factors(Mid(CStr(Me.cbo_srch_card_type4.SelectedItem), 1, 1) - 1)
                    For j = 1 To temp_int
                        Me.cbo_srch_item_nr4.Items.Add(Format(j, "##0") & " " & main_form.sel.field_names(CInt(Mid(CStr(Me.cbo_srch_card_type4.SelectedItem), 1, 1) - 1), j - 1))
                    Next
                    Me.cbo_srch_item_nr4.EndUpdate()
                    Me.cbo_srch_item_nr4.SelectedIndex = ud_diff_item_nr - 1
                End If
            End If

        Catch ex As Exception
            MsgBox("Populate_cbo_srch_item_nr rtn failed: " & which_one & ex.ToString)

        End Try

    End Sub
    Sub Populate_Txt_Name()

        Try

            Me.txt_item_name1.Text = ud_id_name
            Me.txt_item_name2.Text = ud_factor1_name
            Me.txt_item_name3.Text = ud_factor2_name
            Me.txt_item_name4.Text = ud_diff_name

        Catch ex As Exception
            MsgBox("Populate_Txt_Name rtn failed: " & ex.ToString)

        End Try

    End Sub
    Sub Populate_AB()

        Try

            ' If a stored Single lies outside a control's Minimum/Maximum, setting Value throws.
            ' The boxes after it in this method then stay unset, and a message box reports the
            ' exception.
            Me.num_ab1.Value = CDec(ud_ab1)
            Me.num_ab2.Value = CDec(ud_ab2)
            Me.num_ab3.Value = CDec(ud_ab3)

        Catch ex As Exception
            MsgBox("Populate_AB rtn failed: " & ex.ToString)

        End Try

    End Sub
    Sub Populate_PB()

        Try

            Me.num_pb1.Value = CDec(ud_pb1)
            Me.num_pb2.Value = CDec(ud_pb2)
            Me.num_pb3.Value = CDec(ud_pb3)

        Catch ex As Exception
            MsgBox("Populate_PB rtn failed: " & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Runs when the id card type changes, including when Populate_cbo_srch_card_type sets it
    ''' during Load. It rebuilds the item list for the new card and stores the new type.
    ''' </summary>
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged

        Dim status As Boolean
        Try

            status = validate_lb_srch_card_type(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1))

            ' validate_lb_srch_card_type, as written, returns True for every argument, so this
            ' revert branch is not taken with the current function body.
            If status = False Then
                cbo_srch_card_type1.SelectedIndex = ud_id_card_type - 1
                Exit Sub
            End If

            ' The leading digit string is compared numerically with the stored byte, so "3 ..."
            ' against 3 counts as equal and nothing is redone.
            If Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1) <> ud_id_card_type Then

                something_changed = True

                ' The list is rebuilt before the type is stored, while ud_id_item_nr still holds
                ' the old number. The item handler raised by that selection sees the same number
                ' and exits. Clearing the selection next leaves the stored item number and name
                ' unchanged until the user picks an item.
                Populate_cbo_srch_item_nr(1)
                ud_id_card_type = Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, 1)
                Me.cbo_srch_item_nr1.SelectedItem = Nothing

            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_card_type2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type2.SelectedValueChanged

        Dim status As Boolean
        Try

            status = validate_lb_srch_card_type(Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1))

            If status = False Then
                cbo_srch_card_type2.SelectedIndex = ud_factor1_card_type - 1
                Exit Sub
            End If

            If Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1) <> ud_factor1_card_type Then

                something_changed = True

                Populate_cbo_srch_item_nr(2)
                ud_factor1_card_type = Mid(cbo_srch_card_type2.SelectedItem.ToString, 1, 1)
                Me.cbo_srch_item_nr2.SelectedItem = Nothing

            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type2_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_card_type3_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type3.SelectedValueChanged

        Dim status As Boolean
        Try

            status = validate_lb_srch_card_type(Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1))

            If status = False Then
                cbo_srch_card_type3.SelectedIndex = ud_factor2_card_type - 1
                Exit Sub
            End If

            If Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1) <> ud_factor2_card_type Then

                something_changed = True

                Populate_cbo_srch_item_nr(3)
                ud_factor2_card_type = Mid(cbo_srch_card_type3.SelectedItem.ToString, 1, 1)
                Me.cbo_srch_item_nr3.SelectedItem = Nothing

            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type3_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_card_type4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type4.SelectedValueChanged

        Dim status As Boolean
        Try

            ' "0 None" is not a card, so validation is skipped for it and the change is accepted
            ' directly.
            If Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1) <> "0" Then

                status = validate_lb_srch_card_type(Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1))

                If status = False Then
                    ' No "- 1" here, because in this combo index equals type number.
                    cbo_srch_card_type4.SelectedIndex = ud_diff_card_type
                    Exit Sub
                End If

            End If

            If Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1) <> ud_diff_card_type Then

                something_changed = True

                Populate_cbo_srch_item_nr(4)
                ' Choosing "0 None" stores 0, and the item list rebuilt just above stays empty.
                ud_diff_card_type = Mid(cbo_srch_card_type4.SelectedItem.ToString, 1, 1)
                Me.cbo_srch_item_nr4.SelectedItem = Nothing

            End If

        Catch ex As Exception
            MsgBox("cbo_srch_card_type4_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Stores the picked item number for the id pair. It then looks up that item's field name for
    ''' the selected card and copies it into the name box and ud_id_name, overwriting any hand-typed
    ''' name.
    ''' </summary>
    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged

        Try
            ' Setting SelectedItem to Nothing in the card-type handler raises this event, and it
            ' must be ignored.
            If cbo_srch_item_nr1.SelectedItem = Nothing Then Exit Sub

            ' The number is the text before the first space: for "12 Weight", InStr gives 3, so
            ' Mid takes "12". Re-selecting the stored number changes nothing.
            If Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1) = ud_id_item_nr Then
                Exit Sub
            End If

            something_changed = True

            ud_id_item_nr = CByte(Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1))
            ' field_names is indexed as (card type - 1, item number - 1); card "2" with item "12"
            ' reads field_names(1, 11). RTrim drops the trailing blanks of the stored name.
            Me.txt_item_name1.Text = RTrim(main_form.sel.field_names(Mid(Me.cbo_srch_card_type1.SelectedItem, 1, 1) - 1, Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1) - 1))
            ud_id_name = Me.txt_item_name1.Text

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_item_nr2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr2.SelectedValueChanged

        Try

            If cbo_srch_item_nr2.SelectedItem = Nothing Then Exit Sub

            If Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1) = ud_factor1_item_nr Then
                Exit Sub
            End If

            something_changed = True

            ud_factor1_item_nr = CByte(Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1))
            Me.txt_item_name2.Text = RTrim(main_form.sel.field_names(Mid(Me.cbo_srch_card_type2.SelectedItem, 1, 1) - 1, Mid(cbo_srch_item_nr2.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr2.SelectedItem.ToString, " ") - 1) - 1))
            ud_factor1_name = Me.txt_item_name2.Text

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr2_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_item_nr3_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr3.SelectedValueChanged

        Try
            If cbo_srch_item_nr3.SelectedItem = Nothing Then Exit Sub

            If Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1) = ud_factor2_item_nr Then
                Exit Sub
            End If

            something_changed = True

            ud_factor2_item_nr = CByte(Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1))
            Me.txt_item_name3.Text = RTrim(main_form.sel.field_names(Mid(Me.cbo_srch_card_type3.SelectedItem, 1, 1) - 1, Mid(cbo_srch_item_nr3.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr3.SelectedItem.ToString, " ") - 1) - 1))
            ud_factor2_name = Me.txt_item_name3.Text

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr3_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub cbo_srch_item_nr4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr4.SelectedValueChanged

        Try
            If cbo_srch_item_nr4.SelectedItem = Nothing Then Exit Sub

            If Mid(cbo_srch_item_nr4.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr4.SelectedItem.ToString, " ") - 1) = ud_diff_item_nr Then
                Exit Sub
            End If

            something_changed = True

            ud_diff_item_nr = CByte(Mid(cbo_srch_item_nr4.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr4.SelectedItem.ToString, " ") - 1))
            Me.txt_item_name4.Text = RTrim(main_form.sel.field_names(Mid(Me.cbo_srch_card_type4.SelectedItem, 1, 1) - 1, Mid(cbo_srch_item_nr4.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr4.SelectedItem.ToString, " ") - 1) - 1))
            ud_diff_name = Me.txt_item_name4.Text

        Catch ex As Exception
            MsgBox("cbo_srch_item_nr4_SelectedValueChanged rtn failed: " & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Returns True whatever card is passed. The four card-type handlers use the result to decide
    ''' whether to revert a selection.
    ''' </summary>
    Function validate_lb_srch_card_type(ByVal which_card) As Object

        validate_lb_srch_card_type = True

    End Function
    ''' <summary>
    ''' Packs every field into univers_data at the positions listed on the field declaration,
    ''' leaving the buffer 119 characters long for Unload_Table.
    ''' </summary>
    Sub Update_UD_Items_To_Table()

        Try

            ' The Mid statement overwrites characters in place and never changes the string's
            ' length. If the replacement is shorter than the stated length, only that many
            ' characters are replaced. Each name is right-trimmed and passed to Pad_With_Nulls
            ' with width 20 before being placed.
            Mid(univers_data, 1, 20) = Pad_With_Nulls(RTrim(ud_id_name), 20)
            ' Byte fields are stored as the single character with that code, the inverse of the
            ' Asc reads in Update_UD_Items_From_Table.
            Mid(univers_data, 21, 1) = Chr(ud_id_card_type)
            Mid(univers_data, 22, 1) = Chr(ud_id_item_nr)
            Mid(univers_data, 23, 20) = Pad_With_Nulls(RTrim(ud_factor1_name), 20)
            Mid(univers_data, 43, 1) = Chr(ud_factor1_card_type)
            Mid(univers_data, 44, 1) = Chr(ud_factor1_item_nr)
            Mid(univers_data, 45, 20) = Pad_With_Nulls(RTrim(ud_factor2_name), 20)
            Mid(univers_data, 65, 1) = Chr(ud_factor2_card_type)
            Mid(univers_data, 66, 1) = Chr(ud_factor2_item_nr)
            Mid(univers_data, 67, 20) = Pad_With_Nulls(RTrim(ud_diff_name), 20)
            Mid(univers_data, 87, 1) = Chr(ud_diff_card_type)
            Mid(univers_data, 88, 1) = Chr(ud_diff_item_nr)
            ' Each Single takes four characters from Convert_Single_to_String; 89, 93, ... 109
            ' step by four so the six values do not overlap.
            Mid(univers_data, 89, 4) = Convert_Single_to_String(ud_ab1)
            Mid(univers_data, 93, 4) = Convert_Single_to_String(ud_ab2)
            Mid(univers_data, 97, 4) = Convert_Single_to_String(ud_ab3)
            Mid(univers_data, 101, 4) = Convert_Single_to_String(ud_pb1)
            Mid(univers_data, 105, 4) = Convert_Single_to_String(ud_pb2)
            Mid(univers_data, 109, 4) = Convert_Single_to_String(ud_pb3)
            ' The cat type character read at load goes back to the same position unchanged.
            Mid(univers_data, 113, 1) = ud_cat_type
            Mid(univers_data, 114, 1) = Chr(ud_valid1_zero)
            Mid(univers_data, 115, 1) = Chr(ud_valid2_zero)
            ' Positions 116-119 are the last four characters of the 119-character record.
            Mid(univers_data, 116, 4) = Convert_Single_to_String(ud_print_pct)

        Catch ex As Exception
            MsgBox("Update_UD_Items_To_Table rtn failed: " & ex.ToString)
            ' The rethrow stops Button_Save_Click before Unload_Table, so a half-packed buffer is
            ' not written.
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Unpacks univers_data into the fields, the mirror of Update_UD_Items_To_Table with the same
    ''' offsets and widths. Each name passes through WipeOut and RTrim, and each byte field is the
    ''' character code of one position.
    ''' </summary>
    Sub Update_UD_Items_From_Table()

        Try

            ud_id_name = RTrim(WipeOut(Mid(univers_data, 1, 20)))
            ' Asc returns the character's code, so a stored Chr(4) reads back as card type 4.
            ud_id_card_type = CByte(Asc(Mid(univers_data, 21, 1)))
            ud_id_item_nr = CByte(Asc(Mid(univers_data, 22, 1)))
            ud_factor1_name = RTrim(WipeOut(Mid(univers_data, 23, 20)))
            ud_factor1_card_type = CByte(Asc(Mid(univers_data, 43, 1)))
            ud_factor1_item_nr = CByte(Asc(Mid(univers_data, 44, 1)))
            ud_factor2_name = RTrim(WipeOut(Mid(univers_data, 45, 20)))
            ud_factor2_card_type = CByte(Asc(Mid(univers_data, 65, 1)))
            ud_factor2_item_nr = CByte(Asc(Mid(univers_data, 66, 1)))
            ud_diff_name = RTrim(WipeOut(Mid(univers_data, 67, 20)))
            ud_diff_card_type = CByte(Asc(Mid(univers_data, 87, 1)))
            ud_diff_item_nr = CByte(Asc(Mid(univers_data, 88, 1)))
            ' Each Single is decoded from the same four-character slot it is written to on save.
            ud_ab1 = Convert_String_to_Single(Mid(univers_data, 89, 4))
            ud_ab2 = Convert_String_to_Single(Mid(univers_data, 93, 4))
            ud_ab3 = Convert_String_to_Single(Mid(univers_data, 97, 4))
            ud_pb1 = Convert_String_to_Single(Mid(univers_data, 101, 4))
            ud_pb2 = Convert_String_to_Single(Mid(univers_data, 105, 4))
            ud_pb3 = Convert_String_to_Single(Mid(univers_data, 109, 4))
            ud_cat_type = Mid(univers_data, 113, 1)
            ud_valid1_zero = CByte(Asc(Mid(univers_data, 114, 1)))
            ud_valid2_zero = CByte(Asc(Mid(univers_data, 115, 1)))
            ud_print_pct = Convert_String_to_Single(Mid(univers_data, 116, 4))

        Catch ex As Exception
            ' The error is only shown, not rethrown, so Form2_Load goes on with whatever fields
            ' were set before the failure.
            MsgBox("Update_UD_Items_From_Table rtn failed: " & ex.ToString)

        End Try
    End Sub
    ''' <summary>
    ''' Name edits are copied to the field only when focus leaves the box. A name equal to the
    ''' stored one is not treated as a change.
    ''' </summary>
    Private Sub txt_item_name1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_item_name1.Leave

        Try

            If txt_item_name1.Text = ud_id_name Then
                Exit Sub
            End If

            something_changed = True

            ud_id_name = txt_item_name1.Text

        Catch ex As Exception
            MsgBox("txt_item_name1_Leave rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub txt_item_name2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_item_name2.Leave

        Try

            If txt_item_name2.Text = ud_factor1_name Then
                Exit Sub
            End If

            something_changed = True

            ud_factor1_name = txt_item_name2.Text

        Catch ex As Exception
            MsgBox("txt_item_name2_Leave rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub txt_item_name3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_item_name3.Leave

        Try
            If txt_item_name3.Text = ud_factor2_name Then
                Exit Sub
            End If

            something_changed = True

            ud_factor2_name = txt_item_name3.Text

        Catch ex As Exception
            MsgBox("txt_item_name3_Leave rtn failed: " & ex.ToString)

        End Try

    End Sub
    Private Sub txt_item_name4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_item_name4.Leave

        Try

            If txt_item_name4.Text = ud_diff_name Then
                Exit Sub
            End If

            something_changed = True

            ud_diff_name = txt_item_name4.Text

        Catch ex As Exception
            MsgBox("txt_item_name4_Leave rtn failed: " & ex.ToString)

        End Try

    End Sub
    ''' <summary>
    ''' Numeric boxes also commit on Leave. The Decimal value is converted to Single before
    ''' comparing, so the match is made at the stored field's precision.
    ''' </summary>
    Private Sub num_ab1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_ab1.Leave

        Try
            If CSng(num_ab1.Value) = ud_ab1 Then Exit Sub

            something_changed = True

            ud_ab1 = CSng(num_ab1.Value)

        Catch ex As Exception
            MsgBox("num_ab1_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_ab2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_ab2.Leave

        Try
            If CSng(num_ab2.Value) = ud_ab2 Then Exit Sub

            something_changed = True

            ud_ab2 = CSng(num_ab2.Value)

        Catch ex As Exception
            MsgBox("num_ab2_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_ab3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_ab3.Leave

        Try
            If CSng(num_ab3.Value) = ud_ab3 Then Exit Sub

            something_changed = True

            ud_ab3 = CSng(num_ab3.Value)

        Catch ex As Exception
            MsgBox("num_ab3_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_pb1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_pb1.Leave

        Try
            If CSng(num_pb1.Value) = ud_pb1 Then Exit Sub

            something_changed = True

            ud_pb1 = CSng(num_pb1.Value)

        Catch ex As Exception
            MsgBox("num_pb1_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_pb2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_pb2.Leave

        Try
            If CSng(num_pb2.Value) = ud_pb2 Then Exit Sub

            something_changed = True

            ud_pb2 = CSng(num_pb2.Value)

        Catch ex As Exception
            MsgBox("num_pb2_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_pb3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_pb3.Leave

        Try
            If CSng(num_pb3.Value) = ud_pb3 Then Exit Sub

            something_changed = True

            ud_pb3 = CSng(num_pb3.Value)

        Catch ex As Exception
            MsgBox("num_pb3_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub
    Private Sub num_print_pct_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles num_print_pct.Leave

        Try
            ' A print percentage equal to the stored Single is skipped, so simply tabbing through
            ' the box does not mark the form changed.
            If CSng(num_print_pct.Value) = ud_print_pct Then Exit Sub

            something_changed = True

            ud_print_pct = CSng(num_print_pct.Value)

        Catch ex As Exception
            MsgBox("num_print_pct_Leave rtn failed: " & ex.ToString)
        End Try

    End Sub

End Class
