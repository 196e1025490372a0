' Edits one record held as a fixed-layout string in form2.ud_data: a card type, an item number and
' four value-table numbers, plus a start row and column kept directly on form2. On load the string
' is cut into fields at fixed positions, and the combos are filled from form2.form1.sel and from a
' binary index file, selecting the entries that match those fields. Each combo handler parses the
' number before the first space of its selected item and, when it differs, stores it and sets
' form2.something_changed. Repeat and Done check the selections, rebuild ud_data in the same
' layout and hand it to form2.Process_Done_Logic.
Namespace Univers.Net133
''' <summary>
''' The dialog works only on the Form2 it is given, reading and writing that form's shared state
''' instead of returning a result.
''' </summary>
Public Class FormV
    ''' <summary>
    ''' Set once in the constructor; every handler reads through it, so it must not be Nothing.
    ''' </summary>
    Dim form2 As Form2
    ''' <summary>
    ''' The trailing numbers are character widths in ud_data: two digits for the card type and three
    ''' for the item and each table.
    ''' </summary>
    Public ud_data_card_type As Byte      '2
    Public ud_data_item_nr As Byte        '3
    Public ud_data_value_table1 As Integer  '3
    Public ud_data_value_table2 As Integer  '3
    Public ud_data_value_table3 As Integer  '3
    Public ud_data_value_table4 As Integer  '3
    ''' <summary>
    ''' Working variables for reading the value-table index file; the widths in the comments match
    ''' the Space() buffers that FileGet fills.
    ''' </summary>
    Dim value_index_file_id As String
    Dim value_index_pathfile As String
    Dim value_index_lock As Byte
    Dim value_index_max_tables As Short
    Dim value_index_first_buffer As String
    Dim value_index_nr As String '3
    Dim value_index_name As String '40
    Dim bypass_buffer As String  '34

    Public Sub New(ByVal f As Form2)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        form2 = f
    End Sub

    ''' <summary>
    ''' The fields are parsed before the combos are filled because the fill routines select the
    ''' entries equal to these fields. The change handlers then find the selection equal to the
    ''' stored value and exit without setting something_changed.
    ''' </summary>
    Private Sub FormV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.SetDesktopLocation(59, 385)
            ' ud_data is "C-Type " & 2 digits & " Item " & 3 digits & " V-Tbl " & four 3-digit
            ' numbers separated by spaces. So "C-Type " fills positions 1-7, the type sits at 8-9,
            ' the item at 16-18 and the tables at 26, 30, 34 and 38. A non-numeric slice fails the
            ' implicit conversion and lands in the Catch.
            ud_data_card_type = Mid(form2.ud_data, 8, 2)
            ud_data_item_nr = Mid(form2.ud_data, 16, 3)
            ud_data_value_table1 = Mid(form2.ud_data, 26, 3)
            ud_data_value_table2 = Mid(form2.ud_data, 30, 3)
            ud_data_value_table3 = Mid(form2.ud_data, 34, 3)
            ud_data_value_table4 = Mid(form2.ud_data, 38, 3)
            num_row.Value = form2.ud_start_row
            num_col.Value = form2.ud_start_col

            Populate_cbo_srch_card_type(1) 'first fill the combo box with data 
            Populate_cbo_value_tables()

            rb_change_type_no.Checked = True
        Catch ex As Exception
            MsgBox("FormV_Load rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the first table is mandatory: index 0 ("000 None") is refused here, while tables 2-4
    ''' accept it.
    ''' </summary>
    Private Sub cbo_value_table1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_value_table1.SelectedValueChanged
        Try
            cbo_value_table1.BackColor = Color.White 'turn off any red flash
            ' The selected text is cut before its first space, so "012 Name" gives "012" and then
            ' 12. An unchanged value skips the rest, including the refusal of index 0.
            If CDbl(Mid(cbo_value_table1.SelectedItem.ToString, 1, InStr(cbo_value_table1.SelectedItem.ToString, " ") - 1)) = ud_data_value_table1 Then GoTo exit_cbo_value_table1
            If cbo_value_table1.SelectedIndex = 0 Then
                MsgBox("You must have the first table selected " & _
                "to something")
                ' Setting the index raises this handler again, and that second pass stores the
                ' first real table.
                cbo_value_table1.SelectedIndex = 1
                GoTo exit_cbo_value_table1
            Else
                ud_data_value_table1 = Mid(cbo_value_table1.SelectedItem.ToString, 1, InStr(cbo_value_table1.SelectedItem.ToString, " ") - 1)
            End If

            form2.something_changed = True
exit_cbo_value_table1:
        Catch ex As Exception
            MsgBox("cbo_value_table1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_value_table2.SelectedValueChanged
        Try
            cbo_value_table2.BackColor = Color.White 'turn off any red flash
            If CDbl(Mid(cbo_value_table2.SelectedItem.ToString, 1, InStr(cbo_value_table2.SelectedItem.ToString, " ") - 1)) = ud_data_value_table2 Then GoTo exit_cbo_value_table2
            ud_data_value_table2 = Mid(cbo_value_table2.SelectedItem.ToString, 1, InStr(cbo_value_table2.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True
exit_cbo_value_table2:
        Catch ex As Exception
            MsgBox("cbo_value_table2_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table3_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_value_table3.SelectedValueChanged
        Try
            cbo_value_table3.BackColor = Color.White 'turn off any red flash
            If CDbl(Mid(cbo_value_table3.SelectedItem.ToString, 1, InStr(cbo_value_table3.SelectedItem.ToString, " ") - 1)) = ud_data_value_table3 Then GoTo exit_cbo_value_table3
            ud_data_value_table3 = Mid(cbo_value_table3.SelectedItem.ToString, 1, InStr(cbo_value_table3.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True
exit_cbo_value_table3:
        Catch ex As Exception
            MsgBox("cbo_value_table3_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_value_table4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_value_table4.SelectedValueChanged
        Try
            cbo_value_table4.BackColor = Color.White 'turn off any red flash
            If CDbl(Mid(cbo_value_table4.SelectedItem.ToString, 1, InStr(cbo_value_table4.SelectedItem.ToString, " ") - 1)) = ud_data_value_table4 Then GoTo exit_cbo_value_table4
            ud_data_value_table4 = Mid(cbo_value_table4.SelectedItem.ToString, 1, InStr(cbo_value_table4.SelectedItem.ToString, " ") - 1)

            form2.something_changed = True
exit_cbo_value_table4:
        Catch ex As Exception
            MsgBox("cbo_value_table4_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Entries are "1 ".."9 " at indices 0..8, so a card type t sits at index t - 1.
    ''' </summary>
    Private Sub cbo_srch_card_type1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_card_type1.SelectedValueChanged
        Try
            cbo_srch_card_type1.BackColor = Color.White 'turn off any red flash
            Dim blnValidate As Boolean
            ' When form2.validate_lb_srch_card_type rejects the choice, the selection is moved
            ' back instead of being stored.
            blnValidate = form2.validate_lb_srch_card_type(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1))
            If blnValidate = False Then
                ' A rejected choice equal to the stored type falls back to index 0. Any other
                ' rejected choice returns to the stored type's own entry.
                If CDbl(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)) = ud_data_card_type Then
                    cbo_srch_card_type1.SelectedIndex = 0
                    GoTo exit_cbo_srch_card_type1_changed
                Else
                    cbo_srch_card_type1.SelectedIndex = ud_data_card_type - 1
                    GoTo exit_cbo_srch_card_type1_changed
                End If
            End If

            ' An unchanged type only rebuilds the item list. This is the path taken when the load
            ' routine first selects the stored type.
            If CDbl(Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)) = ud_data_card_type Then
                Populate_cbo_srch_item_nr(1)
                GoTo exit_cbo_srch_card_type1_changed
            Else
                ud_data_card_type = Mid(cbo_srch_card_type1.SelectedItem.ToString, 1, InStr(cbo_srch_card_type1.SelectedItem.ToString, " ") - 1)
            End If

            ' Selecting index 1 of the old list fires the item handler, so ud_data_item_nr becomes
            ' 2 before the rebuild. The rebuild then reselects index 1 if the new type has at
            ' least two items.
            If cbo_srch_item_nr1.Items.Count > 1 Then cbo_srch_item_nr1.SelectedIndex = 1
            Populate_cbo_srch_item_nr(1)

            form2.something_changed = True
exit_cbo_srch_card_type1_changed:
        Catch ex As Exception
            MsgBox("cbo_srch_card_type1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only which_one = 1 is handled; other values leave the combo untouched.
    ''' </summary>
    Public Sub Populate_cbo_srch_card_type(ByVal which_one)
        Try
            If which_one = 1 Then
                cbo_srch_card_type1.BeginUpdate()
                cbo_srch_card_type1.Items.Clear()
                cbo_srch_card_type1.EndUpdate()
                cbo_srch_card_type1.BeginUpdate()
                ' The combo always gets nine entries from card_names(0) to card_names(8), numbered
                ' 1 to 9 so the handlers can parse the number before the space.
                cbo_srch_card_type1.Items.Add("1 " & form2.form1.sel.card_names(0))
                cbo_srch_card_type1.Items.Add("2 " & form2.form1.sel.card_names(1))
                cbo_srch_card_type1.Items.Add("3 " & form2.form1.sel.card_names(2))
                cbo_srch_card_type1.Items.Add("4 " & form2.form1.sel.card_names(3))
                cbo_srch_card_type1.Items.Add("5 " & form2.form1.sel.card_names(4))
                cbo_srch_card_type1.Items.Add("6 " & form2.form1.sel.card_names(5))
                cbo_srch_card_type1.Items.Add("7 " & form2.form1.sel.card_names(6))
                cbo_srch_card_type1.Items.Add("8 " & form2.form1.sel.card_names(7))
                cbo_srch_card_type1.Items.Add("9 " & form2.form1.sel.card_names(8))
                cbo_srch_card_type1.EndUpdate()            'get the card type and select that card type at the top
                ' A stored type outside 1..9 has no item list, so the item combo is hidden.
                If (ud_data_card_type > 0 And ud_data_card_type < 10) Then
                    cbo_srch_card_type1.SelectedIndex = ud_data_card_type - 1
                    cbo_srch_item_nr1.Visible = True
                Else
                    cbo_srch_card_type1.SelectedItem = 0
                    cbo_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_cbo_srch_card_type rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

    Private Sub cbo_srch_item_nr1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_srch_item_nr1.SelectedValueChanged
        Try
            cbo_srch_item_nr1.BackColor = Color.White 'turn off any red flash
            If CDbl(Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)) = ud_data_item_nr Then GoTo exit_cbo_srch_item_nr_changed
            ' The new item number is stored before the factor type is looked up, because that
            ' lookup uses ud_data_item_nr - 1 as a zero-based index.
            ud_data_item_nr = Mid(cbo_srch_item_nr1.SelectedItem.ToString, 1, InStr(cbo_srch_item_nr1.SelectedItem.ToString, " ") - 1)

            'check the factor type to make sure that name mods are applicable
            Dim itm_type As Byte
            itm_type = form2.form1.sel.nf_type(ud_data_card_type - 1, ud_data_item_nr - 1)
            If itm_type <> 0 AndAlso itm_type <> 1 Then
            End If
            form2.something_changed = True
exit_cbo_srch_item_nr_changed:
        Catch ex As Exception
            MsgBox("cbo_srch_item_nr1_SelectedValueChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The item list depends on ud_data_card_type, so it must be rebuilt each time the type
    ''' changes; the card type handler does this.
    ''' </summary>
    Public Sub Populate_cbo_srch_item_nr(ByVal which_one)
        Try
            Dim i As Integer
            If which_one = 1 Then
                cbo_srch_item_nr1.Visible = True
                cbo_srch_item_nr1.BeginUpdate()
                cbo_srch_item_nr1.Items.Clear()
                cbo_srch_item_nr1.EndUpdate()
                If (ud_data_card_type > 0 And ud_data_card_type < 10) Then
                    cbo_srch_item_nr1.BeginUpdate()
                    Dim temp_max As Integer = form2.form1.sel.max_factors(ud_data_card_type - 1)
                    ' Items run from 1 to max_factors(type - 1). "##0" adds no leading zeros, so
                    ' item 7 appears as "7 " followed by field_names(type - 1, 6).
                    For i = 1 To temp_max
                        cbo_srch_item_nr1.Items.Add(Format(i, "##0") & " " & form2.form1.sel.field_names(ud_data_card_type - 1, i - 1))
                    Next
                    cbo_srch_item_nr1.EndUpdate()
                    ' The stored item is reselected only when it lies in 1..max_factors. Otherwise
                    ' the combo stays empty, and the Repeat and Done check flags it.
                    If (ud_data_card_type > 0 And ud_data_item_nr <= form2.form1.sel.max_factors(ud_data_card_type - 1) And ud_data_item_nr > 0) Then
                        cbo_srch_item_nr1.SelectedIndex = ud_data_item_nr - 1
                    End If
                Else
                    cbo_srch_item_nr1.Visible = False
                End If
            End If
        Catch ex As Exception
            MsgBox("Populate_cbo_srch_item_nr rtn failed: " & which_one & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each combo is cleared and then given a "000 None" entry at index 0. The second BeginUpdate
    ''' of each block stays open until all file records have been added.
    ''' </summary>
    Sub Populate_cbo_value_tables()
        Try
            Dim cnt As Integer
            cbo_value_table1.BeginUpdate()
            cbo_value_table1.Items.Clear()
            cbo_value_table1.EndUpdate()
            cbo_value_table1.BeginUpdate()
            cbo_value_table1.Items.Add("000 None")

            cbo_value_table2.BeginUpdate()
            cbo_value_table2.Items.Clear()
            cbo_value_table2.EndUpdate()
            cbo_value_table2.BeginUpdate()
            cbo_value_table2.Items.Add("000 None")

            cbo_value_table3.BeginUpdate()
            cbo_value_table3.Items.Clear()
            cbo_value_table3.EndUpdate()
            cbo_value_table3.BeginUpdate()
            cbo_value_table3.Items.Add("000 None")

            cbo_value_table4.BeginUpdate()
            cbo_value_table4.Items.Clear()
            cbo_value_table4.EndUpdate()
            cbo_value_table4.BeginUpdate()
            cbo_value_table4.Items.Add("000 None")
            ' The index file name is "U202NX" followed by form2.form1.rtn.z_ver and z_user, placed
            ' under form2.form1.data_path.
            value_index_file_id = "U202NX" & form2.form1.rtn.z_ver & form2.form1.rtn.z_user
            value_index_pathfile = form2.form1.data_path & value_index_file_id
            ' File number 1 is fixed, so no other file may be open under that number while this
            ' runs.
            FileOpen(1, value_index_pathfile, OpenMode.Binary)
            ' The header is read in order: one lock byte, a two-byte Short with the table count,
            ' then 75 bytes read into a 75-space buffer. Each FileGet reads as many bytes as its
            ' variable holds.
            FileGet(1, value_index_lock)
            FileGet(1, value_index_max_tables)

            value_index_first_buffer = Space(75)
            FileGet(1, value_index_first_buffer)
            ' Each record is 78 bytes: a lock byte, a 3-character number, a 40-character name and
            ' 34 bytes read into a 34-space buffer.
            Do Until EOF(1) = True Or cnt > value_index_max_tables
                FileGet(1, value_index_lock)
                value_index_nr = Space(3)
                FileGet(1, value_index_nr)
                value_index_name = Space(40)
                FileGet(1, value_index_name)
                bypass_buffer = Space(34)
                FileGet(1, bypass_buffer)
                cbo_value_table1.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table2.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table3.Items.Add(value_index_nr & " " & value_index_name)
                cbo_value_table4.Items.Add(value_index_nr & " " & value_index_name)
                cnt = cnt + 1
                ' cnt is incremented before the comparisons. Because "000 None" occupies index 0,
                ' the record just added sits at index cnt; the first record is at index 1.
                If Val(value_index_nr) = ud_data_value_table1 Then
                    cbo_value_table1.SelectedIndex = cnt
                End If
                If Val(value_index_nr) = ud_data_value_table2 Then
                    cbo_value_table2.SelectedIndex = cnt
                End If
                If Val(value_index_nr) = ud_data_value_table3 Then
                    cbo_value_table3.SelectedIndex = cnt
                End If
                If Val(value_index_nr) = ud_data_value_table4 Then
                    cbo_value_table4.SelectedIndex = cnt
                End If
            Loop
            FileClose(1)
            ' These close the BeginUpdate calls left open before the loop, so the combos redraw
            ' once with the full list.
            cbo_value_table1.EndUpdate()
            cbo_value_table2.EndUpdate()
            cbo_value_table3.EndUpdate()
            cbo_value_table4.EndUpdate()
            ' Stored tables not found in the file fall back to the first real table for table 1
            ' and to "None" for tables 2-4. This matches the rule that table 1 cannot be None.
            If cbo_value_table1.SelectedIndex = -1 Then cbo_value_table1.SelectedIndex = 1
            If cbo_value_table2.SelectedIndex = -1 Then cbo_value_table2.SelectedIndex = 0
            If cbo_value_table3.SelectedIndex = -1 Then cbo_value_table3.SelectedIndex = 0
            If cbo_value_table4.SelectedIndex = -1 Then cbo_value_table4.SelectedIndex = 0
        Catch ex As Exception
            MsgBox("Populate_cbo_value_tables rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the edited record like Done but keeps the dialog open and inserts another entry after
    ''' it.
    ''' </summary>
    Private Sub Button_Repeat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Repeat.Click
        Try
            ' form2.ud is captured before Process_Done_Logic and written back after it. The list
            ' selection and the insert then use the row that was current when Repeat was pressed.
            Dim temp_ud As Integer = form2.ud
            'this writes the data out to the file as a repeat with the data changed from the original
            chk_for_unchecked_srch_fields()
            If form2.flash_error Then Exit Sub
            'put all of the changed fields inside of the form2's ud_data so that they can be processed correctly
            form2.ud_data = "C-Type " & Format(ud_data_card_type, "00") & _
                " Item " & Format(ud_data_item_nr, "000") & _
                " V-Tbl " & Format(ud_data_value_table1, "000") & " " & Format(ud_data_value_table2, "000") & " " & Format(ud_data_value_table3, "000") & " " & Format(ud_data_value_table4, "000") & Chr(0)
            form2.Process_Done_Logic()
            form2.ud = temp_ud
            ' ud is treated as one-based, so ud = 5 selects ListBox1 index 4.
            form2.ListBox1.SelectedIndex = form2.ud - 1
            form2.Process_Insert_Logic()
            num_row.Focus()
        Catch ex As Exception
            MsgBox("Button_Repeat_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On a failed check the jump skips the save and the Close, so the dialog stays open for
    ''' correction.
    ''' </summary>
    Private Sub Button_Done_Click(sender As System.Object, e As System.EventArgs) Handles Button_Done.Click
        Try
            'this writes the data out to the file and ends the form processing
            chk_for_unchecked_srch_fields()
            If form2.flash_error Then GoTo exit_working_more
            'put all of the changed fields inside of the form2's ud_data so that they can be processed correctly
            form2.ud_data = "C-Type " & Format(ud_data_card_type, "00") & _
                " Item " & Format(ud_data_item_nr, "000") & _
                " V-Tbl " & Format(ud_data_value_table1, "000") & " " & Format(ud_data_value_table2, "000") & " " & Format(ud_data_value_table3, "000") & " " & Format(ud_data_value_table4, "000") & Chr(0)

            form2.Process_Done_Logic()
            Me.Close()
exit_working_more:
        Catch ex As Exception
            MsgBox("Button_Done_Click rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' flash_error is cleared first, so it reflects only this check. Empty combos turn red until
    ''' their next selection handler sets them white again.
    ''' </summary>
    Sub chk_for_unchecked_srch_fields()
        Dim aah As Integer = 0
        Try
            form2.flash_error = False
            ' aah records only the first empty combo found, so focus goes to the card type before
            ' the item when both are empty.
            If cbo_srch_card_type1.SelectedItem = Nothing Then
                cbo_srch_card_type1.BackColor = Color.Red
                form2.flash_error = True
                If aah = 0 Then aah = 1
            End If
            If cbo_srch_item_nr1.SelectedItem = Nothing Then
                cbo_srch_item_nr1.BackColor = Color.Red
                form2.flash_error = True
                If aah = 0 Then aah = 2
            End If
            'now flash the form fields that are wrong, using a red background
            If form2.flash_error = True Then
                MsgBox("Must select a search criteria" & Chr(13) & "option before proceeding", MsgBoxStyle.Exclamation)
                Select Case aah
                    Case 1
                        cbo_srch_card_type1.Focus()
                    Case 2
                        cbo_srch_item_nr1.Focus()
                End Select


            End If
        Catch ex As Exception
            MsgBox("chk_for_unchecked_srch_fields rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' FormType receives the same form2 and reports its choice through form2.which_type. Unchecking
    ''' here raises this handler again with Checked false, which does nothing.
    ''' </summary>
    Private Sub rb_change_type_yes_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rb_change_type_yes.CheckedChanged
        Try
            If rb_change_type_yes.Checked = True Then
                Dim m As New FormType(form2)
                m.ShowDialog()
                m.Dispose()
                ' If FormType leaves which_type "V", the dialog stays open. Any other choice
                ' closes it.
                If form2.which_type = "V" Then rb_change_type_yes.Checked = False Else Me.Close()
            End If
        Catch ex As Exception
            MsgBox("rb_change_type_yes_CheckedChanged rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The value is written back only when focus leaves the control and it differs from form2's. A
    ''' value outside the Int16 range makes Convert.ToInt16 throw, which the Catch reports.
    ''' </summary>
    Private Sub num_row_Leave(sender As Object, e As System.EventArgs) Handles num_row.Leave
        Try
            If num_row.Value = form2.ud_start_row Then GoTo exit_num_row_leave
            form2.ud_start_row = Convert.ToInt16(num_row.Value)
            form2.something_changed = True
exit_num_row_leave:
        Catch ex As Exception
            MsgBox("num_row_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as num_row_Leave, applied to the start column.
    ''' </summary>
    Private Sub num_col_Leave(sender As Object, e As System.EventArgs) Handles num_col.Leave
        Try
            If num_col.Value = form2.ud_start_col Then GoTo exit_num_col_leave
            form2.ud_start_col = Convert.ToInt16(num_col.Value)
            form2.something_changed = True
exit_num_col_leave:
        Catch ex As Exception
            MsgBox("num_col_Leave rtn failed: " & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
